' Menu handlers on the Extra1 form that produce stock and godown reports. Five of them run a
' report through a PmsSmEssNet object, into either a freshly created Extra1 or this form. They
' copy the returned grid into DispRecord and store the result's row index in DispStack. They then
' read a date pair from that row into cdt1 and cdt2 and call JK_SettingDisplayBoard. The other two
' only set pms.Menu_Renamed and fill Combo1 with godown names from pms.Mytable6005, calling no
' report method. Every handler runs under On Error Resume Next, so a failing statement is skipped
' and later lines run with whatever values were left.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs as_RootCoverageReport_291111_Main over the range in pms.cdt1 and pms.cdt2; the steps
	''' here are repeated unchanged by the later report handlers, which differ only in the report
	''' method called.
	''' </summary>
	Public Sub mnurptExtra_9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_9.Click
        On Error Resume Next
        Dim tempStartDate As Date
        Dim tempEndDate As Date
        Dim _retval As Object
        Dim T As Object
        Dim c As Object
        Dim Newtempstartdate, NewTempEnddate As Date
        ' Dates are read from pms, while the results at the end are written to the unqualified
        ' cdt1 and cdt2.
        tempStartDate = pms.cdt1
        tempEndDate = pms.cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        ' F2 and temp are both new Extra1 forms; in the new-window branch F2 is replaced by temp,
        ' so the report and the focus call go to the same instance and the form first created for
        ' F2 is not used.
        Dim F2 As New Extra1
        Dim temp As New Extra1
        ' When NewWinFlag is positive the report targets the new form and this form is left as it
        ' is; otherwise this form is cleared, its combos hidden, and the report written into Me.
        If NewWinFlag > 0 Then
            F2 = temp
            ' The result is read by key: Item("2") holds a two-dimensional array and Item("1") a
            ' value used below as a row index.
            retval2 = obj.as_RootCoverageReport_291111_Main(F2, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            ' The copy walks the returned array's own bounds in each dimension, so DispRecord must
            ' span at least the same ranges; an index outside it raises an error that On Error
            ' Resume Next skips.
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            temp.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' DispStack and DispRecord are passed as they stand before the call, and DispRecord is
            ' then overwritten cell by cell from the result.
            retval2 = obj.as_RootCoverageReport_291111_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            MSHFlexGrid1.Focus()
        End If
        ' Both branches reach this point, so DispStack takes Item("1") whichever form received the
        ' report.
        DispStack = retval2.Item("1")

        Dim Tempi1 As Integer
        Tempi1 = retval2.Item("1")
        ' Column 0 of that row holds fields joined by "|PMS|"; element 1 is a column index and
        ' element 2 a row index. Example: "x|PMS|4|PMS|7" gives row 7, with the start date from
        ' column 4 and the end date from column 5.
        Dim attri() As String = Split(DispRecord(Tempi1, 0), "|PMS|")

        ' Val yields 0 for text that does not begin with a number, so such a field selects row 0;
        ' if the split gives fewer than three parts this line raises and Tempi1 keeps the value
        ' from Item("1").
        Tempi1 = CInt(Val(attri(2)))
        Newtempstartdate = DispRecord(Tempi1, attri(1))
        ' With Option Strict Off, attri(1) + 1 adds numerically because one operand is a number,
        ' so "4" + 1 gives 5 rather than "41".
        NewTempEnddate = DispRecord(Tempi1, attri(1) + 1)

        cdt1 = Newtempstartdate
        cdt2 = NewTempEnddate

        ' Called last, after cdt1 and cdt2 are set, and with Me and 0 even when the report went
        ' into the new form.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as the handler above, running Sk_GodownTransactionProductWise_MAIN.
    ''' </summary>
    Public Sub mnurptgodownwiseledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwiseledger.Click
        On Error Resume Next

        Dim tempStartDate As Date
        Dim tempEndDate As Date
        Dim _retval As Object
        Dim T As Object
        Dim c As Object
        Dim Newtempstartdate, NewTempEnddate As Date

        tempStartDate = pms.cdt1
        tempEndDate = pms.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim F2 As New Extra1
        Dim temp As New Extra1

        If NewWinFlag > 0 Then
            F2 = temp
            retval2 = obj.Sk_GodownTransactionProductWise_MAIN(F2, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            temp.MSHFlexGrid1.Focus()
        Else
            ' Only this branch clears the form; the new-window branch leaves this form's grid and
            ' combos untouched.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.Sk_GodownTransactionProductWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim Tempi1 As Integer
        ' Item("1") is read twice, once into DispStack and once converted to Integer for the row
        ' lookup.
        Tempi1 = retval2.Item("1")
        Dim attri() As String = Split(DispRecord(Tempi1, 0), "|PMS|")

        Tempi1 = CInt(Val(attri(2)))
        Newtempstartdate = DispRecord(Tempi1, attri(1))
        NewTempEnddate = DispRecord(Tempi1, attri(1) + 1)

        cdt1 = Newtempstartdate
        cdt2 = NewTempEnddate

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow again, running StockLedgerProductGodown_Main.
    ''' </summary>
    Public Sub mnurptgodownwiseledgerprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwiseledgerprod.Click
        On Error Resume Next
        Dim tempStartDate As Date
        Dim tempEndDate As Date
        Dim _retval As Object
        Dim T As Object
        Dim c As Object
        Dim Newtempstartdate, NewTempEnddate As Date

        tempStartDate = pms.cdt1
        tempEndDate = pms.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim F2 As New Extra1
        Dim temp As New Extra1

        If NewWinFlag > 0 Then
            F2 = temp
            retval2 = obj.StockLedgerProductGodown_Main(F2, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            temp.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockLedgerProductGodown_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim Tempi1 As Integer
        Tempi1 = retval2.Item("1")
        Dim attri() As String = Split(DispRecord(Tempi1, 0), "|PMS|")

        ' The row and column used for the dates both come from the "|PMS|" field, so the date pair
        ' can be read from a different row than the one Item("1") pointed at.
        Tempi1 = CInt(Val(attri(2)))
        Newtempstartdate = DispRecord(Tempi1, attri(1))
        NewTempEnddate = DispRecord(Tempi1, attri(1) + 1)

        cdt1 = Newtempstartdate
        cdt2 = NewTempEnddate

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Prepares a godown choice instead of running a report: pms.Menu_Renamed is set to -1194 and
    ''' Combo1 is filled with the godownname of each record in pms.Mytable6005.
    ''' </summary>
    Public Sub mnurptgodownwisesalesstockstatementdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementdetail.Click
        On Error Resume Next

        pms.Menu_Renamed = -1194
        Extra1Clear()

        Me.Combo1.Visible = True
        ' Rewinding matters because each fill stops at EOF, so without it a second click would
        ' start at EOF and add nothing; on an empty table MoveFirst is skipped and the loop adds
        ' no items.
        If pms.Mytable6005.RecordCount > 0 Then
            pms.Mytable6005.MoveFirst()
        End If

        ' Clearing first keeps repeated clicks from adding the same names again.
        Combo1.Items.Clear()
        Do Until pms.Mytable6005.EOF
            Combo1.Items.Add(pms.Mytable6005.Fields("godownname").Value)
            pms.Mytable6005.MoveNext()
        Loop
        Combo1.Focus()

    End Sub
    ''' <summary>
    ''' Identical to the detail handler except that pms.Menu_Renamed is set to -1192, so the menu
    ''' code is the only thing that tells the two apart.
    ''' </summary>
    Public Sub mnurptgodownwisesalesstockstatementgroupsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementgroupsummary.Click
        On Error Resume Next

        pms.Menu_Renamed = -1192
        Extra1Clear()

        Me.Combo1.Visible = True
        ' Same rewind as above, needed for the same reason when the table was already read to EOF.
        If pms.Mytable6005.RecordCount > 0 Then
            pms.Mytable6005.MoveFirst()
        End If

        Combo1.Items.Clear()
        Do Until pms.Mytable6005.EOF
            Combo1.Items.Add(pms.Mytable6005.Fields("godownname").Value)
            pms.Mytable6005.MoveNext()
        Loop
        Combo1.Focus()

    End Sub
    ''' <summary>
    ''' Same report flow, running StockReconciliationAllSummaryGS_Main.
    ''' </summary>
    Public Sub mnurptgodownwisesalesstockstatementsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementsummary.Click
        On Error Resume Next
        Dim tempStartDate As Date
        Dim tempEndDate As Date
        Dim _retval As Object
        Dim T As Object
        Dim c As Object
        Dim Newtempstartdate, NewTempEnddate As Date

        tempStartDate = pms.cdt1
        tempEndDate = pms.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim F2 As New Extra1
        Dim temp As New Extra1

        If NewWinFlag > 0 Then
            F2 = temp
            retval2 = obj.StockReconciliationAllSummaryGS_Main(F2, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            temp.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockReconciliationAllSummaryGS_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim Tempi1 As Integer
        Tempi1 = retval2.Item("1")
        Dim attri() As String = Split(DispRecord(Tempi1, 0), "|PMS|")

        Tempi1 = CInt(Val(attri(2)))
        Newtempstartdate = DispRecord(Tempi1, attri(1))
        NewTempEnddate = DispRecord(Tempi1, attri(1) + 1)

        cdt1 = Newtempstartdate
        cdt2 = NewTempEnddate

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same report flow with StockRecGodownGroup_Main, which takes one more trailing empty-string
    ''' argument than the other report methods.
    ''' </summary>
    Public Sub mnurptgodownwisesalesstockstatementsummarygroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementsummarygroup.Click
        On Error Resume Next
        Dim tempStartDate As Date
        Dim tempEndDate As Date
        Dim _retval As Object
        Dim T As Object
        Dim c As Object
        Dim Newtempstartdate, NewTempEnddate As Date
        tempStartDate = pms.cdt1
        tempEndDate = pms.cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim F2 As New Extra1
        Dim temp As New Extra1

        If NewWinFlag > 0 Then
            F2 = temp
            retval2 = obj.StockRecGodownGroup_Main(F2, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0, "")
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            temp.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockRecGodownGroup_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tempStartDate, tempEndDate, DispStack, DispRecord, LoginOperator, "", "", 0, "")
            _retval = retval2.Item("2")
            For T = LBound(_retval, 1) To UBound(_retval, 1)
                For C = LBound(_retval, 2) To UBound(_retval, 2)
                    DispRecord(T, C) = _retval(T, C)
                Next C
            Next T
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim Tempi1 As Integer
        Tempi1 = retval2.Item("1")
        ' As in the other report handlers, a missing or short "|PMS|" field leaves the date lines
        ' to fail silently, so cdt1 and cdt2 are assigned from whatever the locals hold.
        Dim attri() As String = Split(DispRecord(Tempi1, 0), "|PMS|")

        Tempi1 = CInt(Val(attri(2)))
        Newtempstartdate = DispRecord(Tempi1, attri(1))
        NewTempEnddate = DispRecord(Tempi1, attri(1) + 1)

        cdt1 = Newtempstartdate
        cdt2 = NewTempEnddate

        JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
