' Runs godown and stock reports from menu clicks on this form and loads the results into the
' shared display state. Five handlers follow one path. Each reads the current period from cdt1 and
' cdt2 and calls a report method on a PmsSmEssNet object, passing either this form or a new
' Extra1New instance depending on NewWinFlag. It then copies the returned heading array into
' DispRecord, reads the new period back out of DispRecord and passes the target form to
' JK_SettingDisplayBoard. Two other handlers run no report; they set Menu_Renamed, clear the form
' and fill Combo1 with godown names from Mytable6005.
Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form

    Sub mnurptExtra_9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_9.Click
        ' With On Error Resume Next, a failing step such as a missing key in retval2 or an
        ' out-of-range index is skipped and the handler carries on. Any variable that failing
        ' statement would have set keeps its previous value.
        On Error Resume Next
        Dim mTmpFromDate, mTmpToDate As Date
        Dim SFDate, sTdate As Date
        ' The period is copied into locals before the call. cdt1 and cdt2 are overwritten only at
        ' the end, from dates the report leaves in DispRecord.
        SFDate = cdt1
        sTdate = cdt2
        Dim tempstring() As String
        Dim tmpStringValue As Integer
        Dim sArrForPrnHead As Object
        Dim obj11 As New PmsSmEssNet.PmsSmEssNet
        Dim i1, j1 As Integer
        Dim i2, j2 As Integer
        ' Two new Extra1New instances are created on every click. When NewWinFlag is positive,
        ' frmNew is pointed at frmMain, so both names refer to the one instance that receives the
        ' report.
        Dim frmNew As New Extra1New
        Dim frmMain As New Extra1New

        ' A positive NewWinFlag sends the report to a separate Extra1New instance and leaves this
        ' form's contents as they are. Otherwise this form is cleared, its combos hidden and the
        ' report drawn into it.
        If NewWinFlag > 0 Then
            frmNew = frmMain
            ' The report method gets the target form, the connection string, the period and the
            ' shared DispStack and DispRecord. Its result under key "2" is a two-dimensional
            ' array, and under key "1" a row index used further down.
            retval2 = obj11.as_RootCoverageReport_291111_Main(frmNew, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            ' Both dimensions are walked with LBound and UBound, so the returned array's own
            ' bounds decide which DispRecord cells are overwritten. Cells outside those bounds
            ' keep their earlier contents.
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            ' Because frmNew and frmMain are the same instance, focus goes to the grid of the form
            ' that received the report.
            frmMain.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj11.as_RootCoverageReport_291111_Main(Me, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        ' The value under key "1" becomes the new DispStack. It also selects the row whose first
        ' column holds a "|PMS|"-delimited locator for the period dates.
        DispStack = retval2("1")
        i1 = retval2("1")
        ' The locator's third field is the row and its second field the column of the from-date,
        ' with the to-date in the next column. For example, "x|PMS|3|PMS|12" gives row 12 and
        ' reads DispRecord(12, 3) and DispRecord(12, 4).
        tempstring = Split(DispRecord(i1, 0), "|PMS|")
        i1 = Val(tempstring(2))
        mTmpFromDate = DispRecord(i1, tempstring(1))
        ' Adding 1 to the string field is numeric addition because the other operand is a number,
        ' so "3" + 1 gives column 4, not text concatenation.
        mTmpToDate = DispRecord(i1, tempstring(1) + 1)
        ' Writing these dates back to cdt1 and cdt2 makes the period left in DispRecord the
        ' starting period for the next report handler run on this form.
        cdt1 = mTmpFromDate
        cdt2 = mTmpToDate
        ' IIf evaluates both branches, but only the selected form is passed on: frmNew when
        ' NewWinFlag is positive, this form otherwise. That matches the form the report was drawn
        ' into.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the product-wise godown transaction report along the same path as the handler above;
    ''' only the report method differs.
    ''' </summary>
    Sub mnurptgodownwiseledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwiseledger.Click
        On Error Resume Next
        Dim mTmpFromDate, mTmpToDate As Date
        Dim SFDate, sTdate As Date
        SFDate = cdt1
        sTdate = cdt2
        Dim tempstring() As String
        Dim tmpStringValue As Integer
        Dim sArrForPrnHead As Object
        Dim obj11 As New PmsSmEssNet.PmsSmEssNet
        Dim i1, j1 As Integer
        Dim i2, j2 As Integer
        Dim frmNew As New Extra1New
        Dim frmMain As New Extra1New

        If NewWinFlag > 0 Then
            frmNew = frmMain
            ' The copy-back, locator and date steps are repeated in every report handler, so a
            ' change to them has to be made in each one.
            retval2 = obj11.Sk_GodownTransactionProductWise_MAIN(frmNew, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            frmMain.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj11.Sk_GodownTransactionProductWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        i1 = retval2("1")
        tempstring = Split(DispRecord(i1, 0), "|PMS|")
        i1 = Val(tempstring(2))
        mTmpFromDate = DispRecord(i1, tempstring(1))
        mTmpToDate = DispRecord(i1, tempstring(1) + 1)

        cdt1 = mTmpFromDate
        cdt2 = mTmpToDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)

    End Sub
    ''' <summary>
    ''' Runs the product and godown stock ledger with the same flow and arguments as the other
    ''' report handlers.
    ''' </summary>
    Sub mnurptgodownwiseledgerprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwiseledgerprod.Click
        On Error Resume Next
        Dim mTmpFromDate, mTmpToDate As Date
        Dim SFDate, sTdate As Date
        SFDate = cdt1
        sTdate = cdt2
        Dim tempstring() As String
        Dim tmpStringValue As Integer
        Dim sArrForPrnHead As Object
        Dim obj11 As New PmsSmEssNet.PmsSmEssNet
        Dim i1, j1 As Integer
        Dim i2, j2 As Integer
        Dim frmNew As New Extra1New
        Dim frmMain As New Extra1New
        If NewWinFlag > 0 Then
            frmNew = frmMain
            retval2 = obj11.StockLedgerProductGodown_Main(frmNew, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            frmMain.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            ' Combo1 and Combo2 are hidden before a report is drawn here because only the
            ' godown-pick handlers make Combo1 visible, and they show it again themselves.
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj11.StockLedgerProductGodown_Main(Me, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        i1 = retval2("1")
        tempstring = Split(DispRecord(i1, 0), "|PMS|")
        i1 = Val(tempstring(2))
        mTmpFromDate = DispRecord(i1, tempstring(1))
        mTmpToDate = DispRecord(i1, tempstring(1) + 1)

        cdt1 = mTmpFromDate
        cdt2 = mTmpToDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs no report. It clears the form and lists godowns in Combo1 for the user to pick. The two
    ''' godown-pick handlers differ only in the value stored in Menu_Renamed: -1194 here and -1192
    ''' in the next one.
    ''' </summary>
    Sub mnurptgodownwisesalesstockstatementdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementdetail.Click
        On Error Resume Next
        Menu_Renamed = -1194
        Extra1Clear()
        Combo1.Visible = True
        ' MoveFirst runs only when records exist. For an empty table EOF is already true, so the
        ' loop adds nothing and Combo1 stays empty.
        If Mytable6005.RecordCount > 0 Then Mytable6005.MoveFirst()
        Combo1.Items.Clear()
        Do While Not Mytable6005.EOF
            ' Names are added in recordset order without removing duplicates, so a repeated godown
            ' name appears more than once.
            Combo1.Items.Add(Mytable6005.Fields("godownname").Value)
            Mytable6005.MoveNext()
        Loop
        ' Focus moves to Combo1 so a godown can be picked straight away.
        Combo1.Focus()
    End Sub
    Sub mnurptgodownwisesalesstockstatementgroupsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementgroupsummary.Click
        On Error Resume Next
        ' Identical to the detail handler above apart from the value stored in Menu_Renamed.
        Menu_Renamed = -1192
        Extra1Clear()
        Combo1.Visible = True
        If Mytable6005.RecordCount > 0 Then Mytable6005.MoveFirst()
        Combo1.Items.Clear()
        Do While Not Mytable6005.EOF
            Combo1.Items.Add(Mytable6005.Fields("godownname").Value)
            Mytable6005.MoveNext()
        Loop
        Combo1.Focus()
    End Sub
    ''' <summary>
    ''' Runs the all-godown stock reconciliation summary through the shared report path.
    ''' </summary>
    Sub mnurptgodownwisesalesstockstatementsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementsummary.Click
        On Error Resume Next
        Dim mTmpFromDate, mTmpToDate As Date
        Dim SFDate, sTdate As Date
        SFDate = cdt1
        sTdate = cdt2
        Dim tempstring() As String
        Dim tmpStringValue As Integer
        Dim sArrForPrnHead As Object
        Dim obj11 As New PmsSmEssNet.PmsSmEssNet
        Dim i1, j1 As Integer
        Dim i2, j2 As Integer
        Dim frmNew As New Extra1New
        Dim frmMain As New Extra1New
        If NewWinFlag > 0 Then
            frmNew = frmMain
            retval2 = obj11.StockReconciliationAllSummaryGS_Main(frmNew, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            frmMain.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj11.StockReconciliationAllSummaryGS_Main(Me, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        i1 = retval2("1")
        tempstring = Split(DispRecord(i1, 0), "|PMS|")
        i1 = Val(tempstring(2))
        ' The from-date and to-date are read from adjacent cells of one row. The report must keep
        ' them side by side in the column named by the locator, or the wrong cells become the new
        ' period.
        mTmpFromDate = DispRecord(i1, tempstring(1))
        mTmpToDate = DispRecord(i1, tempstring(1) + 1)

        cdt1 = mTmpFromDate
        cdt2 = mTmpToDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the godown group stock report through the shared report path.
    ''' </summary>
    Sub mnurptgodownwisesalesstockstatementsummarygroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisesalesstockstatementsummarygroup.Click
        On Error Resume Next
        Dim mTmpFromDate, mTmpToDate As Date
        Dim SFDate, sTdate As Date
        SFDate = cdt1
        sTdate = cdt2
        Dim tempstring() As String
        Dim tmpStringValue As Integer
        Dim sArrForPrnHead As Object
        Dim obj11 As New PmsSmEssNet.PmsSmEssNet
        Dim i1, j1 As Integer
        Dim i2, j2 As Integer
        Dim frmNew As New Extra1New
        Dim frmMain As New Extra1New
        If NewWinFlag > 0 Then
            frmNew = frmMain
            ' StockRecGodownGroup_Main is the only report call here that takes a twelfth argument,
            ' passed as an empty string.
            retval2 = obj11.StockRecGodownGroup_Main(frmNew, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0, "")
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            frmMain.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj11.StockRecGodownGroup_Main(Me, ADOStrcnn, UseReportDateUniv, SFDate, sTdate, DispStack, DispRecord, LoginOperator, "", "", 0, "")
            sArrForPrnHead = retval2("2")
            For i1 = LBound(sArrForPrnHead, 1) To UBound(sArrForPrnHead, 1)
                For j1 = LBound(sArrForPrnHead, 2) To UBound(sArrForPrnHead, 2)
                    DispRecord(i1, j1) = sArrForPrnHead(i1, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        i1 = retval2("1")
        tempstring = Split(DispRecord(i1, 0), "|PMS|")
        i1 = Val(tempstring(2))
        mTmpFromDate = DispRecord(i1, tempstring(1))
        mTmpToDate = DispRecord(i1, tempstring(1) + 1)

        cdt1 = mTmpFromDate
        cdt2 = mTmpToDate
        ' The display board is set up last, after cdt1 and cdt2 are updated. Every report handler
        ' here passes 0 as its second argument.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
    End Sub
End Class
