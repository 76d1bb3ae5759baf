' Menu handlers on this form that each run one report through a PmsSmEssNet report method and then
' show the result in the grid. Every handler follows the same path: take the shared date range
' from pms.cdt1/pms.cdt2, pick either a fresh Extra1New (when NewWinFlag is above zero) or the
' current form as the target, call the report, and copy the returned table into pms.DispRecord. It
' then reads a "|PMS|"-delimited marker in that table to get a new date range, stores it back into
' pms, and prepares the display board. The handlers share pms state, so each report starts from
' the dates the previous one left.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the supplier/product purchase report; unlike the other handlers it also passes
    ''' pms.D_pwd and WArea to the report method.
    ''' </summary>
    Sub mnurptMYearSelectionPurchaseCompnayProductWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearSelectionPurchaseCompnayProductWise.Click
        Dim k As Object
        Dim i As Object
        Dim j As Object
        Dim m1 As Date
        Dim M2 As Date
        ' The report starts from the date range left in pms by the last report run.
        m1 = pms.cdt1
        M2 = pms.cdt2
        Dim instance As New ELDETRO.Extra1New
        Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        Dim Frmobj1 As New ELDETRO.Extra1New
        ' Any error jumps to the empty label at the end, so the rest is skipped and
        ' pms.cdt1/pms.cdt2 keep their old values.
        On Error GoTo Control1_Error
        ' A positive NewWinFlag sends the report to the new Extra1New instance instead of this
        ' form.
        If NewWinFlag > 0 Then
            instance = Frmobj1
            pms.retval2 = PmsSmEssNet.SupplierProductByPurchaseMULTI_Main(instance, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ' Item "2" of the returned collection is a two-dimensional table; it is copied cell by
            ' cell into pms.DispRecord, so DispRecord must be at least as large in both dimensions
            ' as k.
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            Frmobj1.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form, so its old content is cleared and both combo boxes are hidden
            ' before the report fills it.
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.SupplierProductByPurchaseMULTI_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is stored as the new display stack and also used as the row index of the marker
        ' cell read below.
        pms.DispStack = pms.retval2.Item("1")
        Dim k1 As Integer = pms.retval2.Item("1")
        Dim Arr As String()
        ' Column 0 of that row holds the marker. For "a|PMS|3|PMS|5", Arr(1) is "3" and Arr(2) is
        ' "5", so k1 becomes 5, m1 is read from DispRecord(5, 3) and M2 from DispRecord(5, 4);
        ' with Option Strict Off the string "3" plus 1 gives 4.
        Arr = Split(pms.DispRecord(k1, 0), "|PMS|")
        k1 = Val(Arr(2))
        m1 = pms.DispRecord(k1, Arr(1))
        M2 = pms.DispRecord(k1, Arr(1) + 1)
        ' Storing the dates back means the next report run starts from this report's range.
        pms.cdt1 = m1
        pms.cdt2 = M2
        ' IIf evaluates both arms, but only the form chosen by NewWinFlag is passed on; 0 is the
        ' second argument to the board setup.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frmobj1, Me), 0)
        Exit Sub
' Handler ends here on error with no message shown.
Control1_Error:
    End Sub

    ''' <summary>
    ''' Date-wise conversion report built by ProcessingReportDateWise_MAIN; same flow as the
    ''' purchase report but without the password and work-area arguments.
    ''' </summary>
    Sub mnurptotherreporConversion_Report_datePlanWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreporConversion_Report_datePlanWise.Click
        Dim k As Object
        Dim i As Object
        Dim j As Object
        Dim m1 As Date
        Dim M2 As Date
        m1 = pms.cdt1
        M2 = pms.cdt2
        Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        Dim instance As New ELDETRO.Extra1New
        Dim frmobj As New ELDETRO.Extra1New
        On Error GoTo Control1_Error
        If NewWinFlag > 0 Then
            instance = frmobj
            pms.retval2 = PmsSmEssNet.ProcessingReportDateWise_MAIN(instance, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            ' Same copy of the item "2" table into pms.DispRecord as in the other handlers.
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            frmobj.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.ProcessingReportDateWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim k1 As Integer = pms.retval2.Item("1")
        Dim Arr As String()
        ' Marker parsing as in the purchase handler: Arr(2) gives the row, Arr(1) and the next
        ' column give the two dates.
        Arr = Split(pms.DispRecord(k1, 0), "|PMS|")
        k1 = Val(Arr(2))
        m1 = pms.DispRecord(k1, Arr(1))
        M2 = pms.DispRecord(k1, Arr(1) + 1)
        pms.cdt1 = m1
        pms.cdt2 = M2

        ' The display board is set up on whichever form received the report.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj, Me), 0)

        Exit Sub
Control1_Error:
    End Sub

    ''' <summary>
    ''' Product-wise conversion report; only the report method differs from the date-wise conversion
    ''' handler.
    ''' </summary>
    Sub mnurptotherreporConversion_ReportProduct_Wise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreporConversion_ReportProduct_Wise.Click
        Dim k As Object
        Dim i As Object
        Dim j As Object
        Dim m1 As Date
        Dim M2 As Date
        m1 = pms.cdt1
        M2 = pms.cdt2
        Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        Dim instance As New ELDETRO.Extra1New
        Dim frmobj As New ELDETRO.Extra1New
        On Error GoTo Control1_Error
        If NewWinFlag > 0 Then
            instance = frmobj
            pms.retval2 = PmsSmEssNet.ProcessingReportDateWiseProduct_MAIN(instance, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            ' Item "2" holds the report table, copied into pms.DispRecord.
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            frmobj.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.ProcessingReportDateWiseProduct_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim k1 As Integer = pms.retval2.Item("1")
        Dim Arr As String()
        ' Marker cell in column 0 of row k1 points to the row and column holding the new date
        ' range.
        Arr = Split(pms.DispRecord(k1, 0), "|PMS|")
        k1 = Val(Arr(2))
        m1 = pms.DispRecord(k1, Arr(1))
        M2 = pms.DispRecord(k1, Arr(1) + 1)
        pms.cdt1 = m1
        pms.cdt2 = M2

        ' Board setup targets the new instance or this form, following NewWinFlag.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj, Me), 0)

        Exit Sub
Control1_Error:
    End Sub

    ''' <summary>
    ''' Date-wise report built by K_Disp_ReportCommTT30_Main, which takes two empty strings and a
    ''' zero as extra arguments.
    ''' </summary>
    Sub mnurptotherreportdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportdatewise.Click
        Dim k As Object
        Dim i As Object
        Dim j As Object
        Dim m1 As Date
        Dim M2 As Date
        m1 = pms.cdt1
        M2 = pms.cdt2
        Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        Dim instance As New ELDETRO.Extra1New
        Dim frmobj As New ELDETRO.Extra1New
        On Error GoTo Control1_Error
        If NewWinFlag > 0 Then
            instance = frmobj
            pms.retval2 = PmsSmEssNet.K_Disp_ReportCommTT30_Main(instance, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Copies the returned table into pms.DispRecord before it is read for the date marker.
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            frmobj.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.K_Disp_ReportCommTT30_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim k1 As Integer = pms.retval2.Item("1")
        Dim Arr As String()
        ' Same marker split; an Arr with fewer than three parts raises an error and jumps to the
        ' exit label.
        Arr = Split(pms.DispRecord(k1, 0), "|PMS|")
        k1 = Val(Arr(2))
        m1 = pms.DispRecord(k1, Arr(1))
        M2 = pms.DispRecord(k1, Arr(1) + 1)
        pms.cdt1 = m1
        pms.cdt2 = M2

        ' Display board setup after the shared dates are updated.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj, Me), 0)

        Exit Sub
Control1_Error:
    End Sub

    ''' <summary>
    ''' Salesman-wise sales report from SK_SalesReportSalesMan_MAIN, called with the same trailing
    ''' empty strings and zero as the date-wise report.
    ''' </summary>
    Sub mnurptotherreportdatewiseproductwisesales_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportdatewiseproductwisesales.Click
        Dim k As Object
        Dim i As Object
        Dim j As Object
        Dim m1 As Date
        Dim M2 As Date
        m1 = pms.cdt1
        M2 = pms.cdt2
        Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        Dim instance As New ELDETRO.Extra1New
        Dim frmobj As New ELDETRO.Extra1New
        On Error GoTo Control1_Error
        If NewWinFlag > 0 Then
            instance = frmobj
            pms.retval2 = PmsSmEssNet.SK_SalesReportSalesMan_MAIN(instance, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item "2" table copied into pms.DispRecord as in the other handlers.
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            frmobj.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.SK_SalesReportSalesMan_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, m1, M2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            k = pms.retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    pms.DispRecord(i, j) = k(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim k1 As Integer = pms.retval2.Item("1")
        Dim Arr As String()
        ' Marker row k1 comes from item "1"; Arr(2) then moves k1 to the row holding the dates.
        Arr = Split(pms.DispRecord(k1, 0), "|PMS|")
        k1 = Val(Arr(2))
        m1 = pms.DispRecord(k1, Arr(1))
        M2 = pms.DispRecord(k1, Arr(1) + 1)
        ' The new dates replace the shared range for the next report.
        pms.cdt1 = m1
        pms.cdt2 = M2

        ' Board setup on the form that now holds the sales report.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj, Me), 0)

        Exit Sub
Control1_Error:
    End Sub
End Class
