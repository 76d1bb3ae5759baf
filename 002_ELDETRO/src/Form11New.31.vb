' Menu handlers on the form that run one of five stock reports through
' PmsEssReportNet.ReportEssNet and show the result. Each handler picks a target form from
' NewWinFlag: a fresh Form11New when the flag is above zero, otherwise this form after clearing
' its grid and hiding Combo1 and Combo2. The report call receives the target form, the connection
' string, the date range, DispStack and DispRecord, and returns a collection whose item "1" is a
' stack position and item "2" a two-dimensional record table. The table is copied into DispRecord.
' Most handlers also read the range back from that stack row into cdt1 and cdt2, and
' JK_SettingDisplayBoard finishes the display on the same target form.
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the stock report without batch detail. With On Error Resume Next any failing statement
    ''' is skipped and the next one runs, so a failed report call still reaches the date read-back
    ''' and the display board step.
    ''' </summary>
    Public Sub mnurptstockallwithoutbatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallwithoutbatchwise.Click
        'Yr 2018
        On Error Resume Next
        Dim D1 As Object

        ' Local copies of the range cdt1 to cdt2; they are handed to the report and later
        ' overwritten from the result row.
        Dim xDt1 As Date = cdt1
        Dim xdt2 As Date = cdt2
        Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        ' Both are new instances. In the new-window branch f11 is pointed at F11Dummy, so the
        ' report, the focus call and JK_SettingDisplayBoard all act on that one window.
        Dim f11 As Form11New = New Form11New
        Dim F11Dummy As Form11New = New Form11New
        Dim C1() As String
        Dim y As Integer

        Dim R_Combo1 As Object
        Dim C_Combo2 As Object

        ' A flag above zero sends the report to a separate window and leaves this form's grid and
        ' combos as they are.
        If NewWinFlag > 0 Then 'Newly opened wndow
            f11 = F11Dummy
            retval2 = obj.StockStatusEvaluationWithOutBatch_Main(f11, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Item "2" is the record table. Copying it cell by cell over its own bounds overwrites
            ' only those cells of DispRecord, so DispRecord must be at least as large in both
            ' dimensions.
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2
            Next R_Combo1
            F11Dummy.MSHFlexGrid1.Focus()
        Else  'Main Forn is to open itself , no need to open new win
            ' Clearing first keeps rows from an earlier report from mixing with the new one.
            Form11Clear()  ' calling sub to clear grid, combo etc
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockStatusEvaluationWithOutBatch_Main(Me, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2

            Next R_Combo1
            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" is both the new stack counter and the row of DispRecord that describes this
        ' report.
        DispStack = retval2.Item("1")
        y = retval2.Item("1")
        ' Column 0 of that row is a "|PMS|"-separated string whose second field names the column
        ' holding the start date; the end date is in the next column. For example "x|PMS|5" reads
        ' dates from columns 5 and 6, since "5" + 1 is added as a number.
        C1 = Split(DispRecord(y, 0), "|PMS|")
        xDt1 = DispRecord(y, C1(1))
        xdt2 = DispRecord(y, C1(1) + 1)
        ' Writing back to cdt1 and cdt2 makes the next report start from the range stored in this
        ' report's row.
        cdt1 = xDt1
        cdt2 = xdt2
        ' IIf picks the same window the report was drawn on, so the display board settings land on
        ' the grid that holds the data.
        JK_SettingDisplayBoard(IIf((NewWinFlag > 0), f11, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the company-wide stock report. Unlike the other handlers it passes cdt1 and cdt2 to the
    ''' report rather than the local copies, and it does not read the range back from the result
    ''' row.
    ''' </summary>
    Public Sub mnurptstockcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockcomp.Click
        'Yr 2018
        'Ref: challan regarding user validation stock in company report
        On Error Resume Next
        Dim D1 As Object

        Dim xDt1 As Date = cdt1
        Dim xdt2 As Date = cdt2
        Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim f11 As Form11New = New Form11New
        Dim F11Dummy As Form11New = New Form11New
        Dim C1() As String
        Dim y As Integer

        Dim R_Combo1 As Object
        Dim C_Combo2 As Object

        If NewWinFlag > 0 Then 'Newly opened wndow
            f11 = F11Dummy
            ' The new window is filled here; this form's grid, combos and focus stay as they were.
            retval2 = obj.StockStatusCompanyAll_MAIN(f11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2
            Next R_Combo1
            F11Dummy.MSHFlexGrid1.Focus()
        Else  'Main Forn is to open itself , no need to open new win
            Form11Clear()  ' calling sub to clear grid, combo etc
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockStatusCompanyAll_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Same copy of the record table into DispRecord as in the other handlers.
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2

            Next R_Combo1
            Me.MSHFlexGrid1.Focus()
        End If
        ' DispStack advances to the returned position even though no dates are taken from that
        ' row.
        DispStack = retval2.Item("1")
        y = retval2.Item("1")
        C1 = Split(DispRecord(y, 0), "|PMS|")
        ' The display board is set on whichever form received the report.
        JK_SettingDisplayBoard(IIf((NewWinFlag > 0), f11, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the company stock evaluation report in the same steps as the report without batch
    ''' detail, including the date read-back from the stack row.
    ''' </summary>
    Public Sub mnurptstockcompbatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockcompbatchwise.Click
        'Yr 2018
        'Ref: challan regarding user validation stock in company report
        On Error Resume Next
        Dim D1 As Object

        Dim xDt1 As Date = cdt1
        Dim xdt2 As Date = cdt2
        Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim f11 As Form11New = New Form11New
        Dim F11Dummy As Form11New = New Form11New
        Dim C1() As String
        Dim y As Integer

        Dim R_Combo1 As Object
        Dim C_Combo2 As Object

        If NewWinFlag > 0 Then 'Newly opened wndow
            f11 = F11Dummy
            ' The local dates go to the report; the report row, not these locals, supplies the
            ' final range.
            retval2 = obj.StockStatusEvaluationCompany_Main(f11, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2
            Next R_Combo1
            F11Dummy.MSHFlexGrid1.Focus()
        Else  'Main Forn is to open itself , no need to open new win
            ' Clearing and hiding the combos happens only when this form shows the report itself.
            Form11Clear()  ' calling sub to clear grid, combo etc
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockStatusEvaluationCompany_Main(Me, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2

            Next R_Combo1
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        y = retval2.Item("1")
        C1 = Split(DispRecord(y, 0), "|PMS|")
        ' Column index from the marker string; the following column gives the end date.
        xDt1 = DispRecord(y, C1(1))
        xdt2 = DispRecord(y, C1(1) + 1)
        cdt1 = xDt1
        cdt2 = xdt2
        JK_SettingDisplayBoard(IIf((NewWinFlag > 0), f11, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs StockStatusEvaluationWithOutBatchCompany_Main in the same steps as the other handlers,
    ''' taking the range back from its stack row.
    ''' </summary>
    Public Sub mnurptstockcompwithbatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockcompwithbatch.Click
        'Yr 2018
        'Ref: challan regarding user validation stock in company report
        On Error Resume Next
        Dim D1 As Object

        Dim xDt1 As Date = cdt1
        Dim xdt2 As Date = cdt2
        Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim f11 As Form11New = New Form11New
        Dim F11Dummy As Form11New = New Form11New
        Dim C1() As String
        Dim y As Integer

        Dim R_Combo1 As Object
        Dim C_Combo2 As Object

        If NewWinFlag > 0 Then 'Newly opened wndow
            f11 = F11Dummy
            ' The report draws into F11Dummy through f11, which refers to the same window.
            retval2 = obj.StockStatusEvaluationWithOutBatchCompany_Main(f11, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2
            Next R_Combo1
            F11Dummy.MSHFlexGrid1.Focus()
        Else  'Main Forn is to open itself , no need to open new win
            Form11Clear()  ' calling sub to clear grid, combo etc
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.StockStatusEvaluationWithOutBatchCompany_Main(Me, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            ' The copy loop uses the bounds of the returned table, so DispRecord cells outside
            ' them keep earlier values.
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2

            Next R_Combo1
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        y = retval2.Item("1")
        C1 = Split(DispRecord(y, 0), "|PMS|")
        ' A marker string without a second field raises an error here, which On Error Resume Next
        ' skips, so the locals may keep their earlier values before being written to cdt1 and
        ' cdt2.
        xDt1 = DispRecord(y, C1(1))
        xdt2 = DispRecord(y, C1(1) + 1)
        cdt1 = xDt1
        cdt2 = xdt2
        JK_SettingDisplayBoard(IIf((NewWinFlag > 0), f11, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_StockReport_100909_MAIN over the current range, with the same two empty strings and
    ''' zero final argument as the other handlers.
    ''' </summary>
    Public Sub mnurptstockdetailB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockdetailB.Click
        'Yr 2018
        'Requirment:    User Samples in the stock in Hold 
        '               user validation stock in company report if company wise 
        'Ref:  challan regarding valuation and totals there in WDR dated 27/07/2018
        On Error Resume Next
        Dim D1 As Object

        Dim xDt1 As Date = cdt1
        Dim xdt2 As Date = cdt2
        Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim f11 As Form11New = New Form11New
        Dim F11Dummy As Form11New = New Form11New
        Dim C1() As String
        Dim y As Integer

        Dim R_Combo1 As Object
        Dim C_Combo2 As Object

        If NewWinFlag > 0 Then 'Newly opened wndow
            f11 = F11Dummy
            retval2 = obj.SK_StockReport_100909_MAIN(f11, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2
            Next R_Combo1
            F11Dummy.MSHFlexGrid1.Focus()
        Else  'Main Forn is to open itself , no need to open new win
            Form11Clear()  ' calling sub to clear grid, combo etc
            Combo1.Visible = False
            Combo2.Visible = False
            ' In the same-window branch the report writes straight into this form.
            retval2 = obj.SK_StockReport_100909_MAIN(Me, ADOStrcnn, UseReportDateUniv, xDt1, xdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            D1 = retval2.Item("2")
            For R_Combo1 = LBound(D1) To UBound(D1) Step 1
                For C_Combo2 = LBound(D1, 2) To UBound(D1, 2) Step 1
                    DispRecord(R_Combo1, C_Combo2) = D1(R_Combo1, C_Combo2)
                Next C_Combo2

            Next R_Combo1
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        y = retval2.Item("1")
        C1 = Split(DispRecord(y, 0), "|PMS|")
        ' The date columns come from the stack row's marker string, so a report that records a
        ' different column there changes where cdt1 and cdt2 are taken from.
        xDt1 = DispRecord(y, C1(1))
        xdt2 = DispRecord(y, C1(1) + 1)
        cdt1 = xDt1
        cdt2 = xdt2
        JK_SettingDisplayBoard(IIf((NewWinFlag > 0), f11, Me), 0)
    End Sub
End Class
