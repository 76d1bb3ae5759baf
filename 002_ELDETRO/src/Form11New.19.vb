' Menu handlers that each run one report from the PmsEssReportNet library into a grid form, either
' this form or a fresh Form11New window depending on NewWinFlag. Each handler follows the same
' steps: it calls a report method with the target form, connection string, date range and the
' shared DispStack and DispRecord. It then copies the returned grid array into DispRecord, reads
' the report's date range back out of the row the report names, and refreshes the display through
' JK_SettingDisplayBoard. The handlers share state through the module-level cdt1, cdt2, retval2,
' DispStack and DispRecord, so the dates one report ends with become the starting range for the
' next.
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports PMSWNET.Ledger_With_Opening
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the party-by-product order-in report, resolving the report method by name at run time
    ''' through CallByName instead of calling it directly.
    ''' </summary>
    Public Sub mnuanalysisprofitorderinrptpartyproduct_Click()

        ' Any runtime error, such as a missing key in retval2 or a bad date cell, skips only the
        ' failing statement, so later lines run with whatever values were already set.
        On Error Resume Next

        Dim rowcnt As Object
        Dim colcnt As Object
        Dim t1 As Date
        Dim t2 As Date
        Dim objPmsEssreportnet As New PmsEssReportNet.ReportEssNet
        ' Both instances are created up front; when a new window is wanted, Frm11_New is pointed
        ' at frm11_New1, so the two names then refer to one form.
        Dim Frm11_New As New Form11New
        Dim frm11_New1 As New Form11New

        ' The report works on copies of the shared range; cdt1 and cdt2 are only updated after the
        ' report returns.
        t1 = cdt1
        t2 = cdt2
        ' A positive NewWinFlag sends the report to a new window and leaves this form's grid and
        ' combos untouched.
        If NewWinFlag > 0 Then
            Frm11_New = frm11_New1
            retval2 = CallByName(objPmsEssreportnet, "PartyProductByOrderIn_Main_Fast", CallType.Method, Frm11_New, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator)

            ' Item("2") holds the grid as a two-dimensional array, and it is copied cell by cell
            ' into DispRecord using the array's own bounds in both dimensions.
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            ' Focus goes to the grid of whichever form received the report.
            frm11_New1.MSHFlexGrid1.Focus()
        Else

            ' Only the in-place path clears this form and hides both combos before it reloads.
            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = CallByName(objPmsEssreportnet, "PartyProductByOrderIn_Main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        Dim UpperRow As Integer
        Dim DispDate() As String

        ' Item("1") is used twice: as the new display stack level and as the DispRecord row that
        ' carries this report's header.
        DispStack = retval2.Item("1")
        UpperRow = retval2.Item("1")
        ' Column 0 of that row holds text joined by "|PMS|", and the second piece gives the column
        ' index of the start date. For example, "Orders|PMS|5" reads the start date from column 5
        ' and the end date from column 6.
        DispDate = Split(DispRecord(UpperRow, 0), "|PMS|")
        t1 = DispRecord(UpperRow, CInt(DispDate(1)))
        ' DispDate(1) is a string here, so the + 1 relies on implicit numeric conversion ("5" + 1
        ' gives 6).
        t2 = DispRecord(UpperRow, DispDate(1) + 1)

        ' Storing the dates read back from the report makes them the default range for the next
        ' report run from this form.
        cdt1 = t1
        cdt2 = t2
        ' IIf picks the form that actually received the report, so the display board settings are
        ' applied to the same window that was filled.
        JK_SettingDisplayBoard((IIf(NewWinFlag > 0, Frm11_New, Me)), 0)

    End Sub
    ''' <summary>
    ''' Party pending-order summary; the call is early bound, with the trailing "", "" and 0 passed
    ''' as fixed arguments.
    ''' </summary>
    Sub mnuanalysisprofitorderinrptpartysummary_Click()

        On Error Resume Next

        Dim rowcnt As Object
        Dim colcnt As Object
        Dim t1 As Date
        Dim t2 As Date
        Dim objPmsEssreportnet As New PmsEssReportNet.ReportEssNet
        Dim Frm11_New As New Form11New
        Dim Frm11_New1 As New Form11New
        t1 = cdt1
        t2 = cdt2

        If NewWinFlag > 0 Then
            Frm11_New = Frm11_New1
            ' The new form is passed as the owning form so the report fills that window rather
            ' than this one.
            retval2 = objPmsEssreportnet.PartyPendingOrderSummary_Main_Fast(Frm11_New, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Frm11_New1.MSHFlexGrid1.Focus()
        Else

            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = objPmsEssreportnet.PartyPendingOrderSummary_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        Dim UpperRow As Integer
        Dim DispDate() As String

        ' The stack level and header row are read from retval2 after both branches, whichever form
        ' was filled.
        DispStack = retval2.Item("1")
        UpperRow = retval2.Item("1")
        DispDate = Split(DispRecord(UpperRow, 0), "|PMS|")
        t1 = DispRecord(UpperRow, CInt(DispDate(1)))
        t2 = DispRecord(UpperRow, DispDate(1) + 1)
        cdt1 = t1
        cdt2 = t2
        JK_SettingDisplayBoard((IIf(NewWinFlag > 0, (Frm11_New), (Me))), 0)
    End Sub

    ''' <summary>
    ''' Wired to the menu click; runs the order report and passes cdt1 and cdt2 directly rather than
    ''' the local copies t1 and t2.
    ''' </summary>
    Sub mnuanalysisprofitorderinrptpartysummarygenorder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitorderinrptpartysummarygenorder.Click

        On Error Resume Next


        Dim rowcnt As Object
        Dim colcnt As Object
        Dim t1 As Date
        Dim t2 As Date
        Dim objPmsEssreportnet As New PmsEssReportNet.ReportEssNet
        Dim Frm11_New As New Form11New
        Dim Frm11_New1 As New Form11New

        t1 = cdt1
        t2 = cdt2

        If NewWinFlag > 0 Then
            Frm11_New = Frm11_New1
            ' Unlike the other handlers, this call takes two trailing string arguments and no
            ' numeric one.
            retval2 = objPmsEssreportnet.SK_ShowOrderReport_Main(Frm11_New, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Frm11_New1.MSHFlexGrid1.Focus()
        Else

            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = objPmsEssreportnet.SK_ShowOrderReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        Dim UpperRow As Integer
        Dim DispDate() As String

        DispStack = retval2.Item("1")
        UpperRow = retval2.Item("1")
        ' The same header-row convention applies: the date columns are found through the "|PMS|"
        ' split of column 0.
        DispDate = Split(DispRecord(UpperRow, 0), "|PMS|")
        t1 = DispRecord(UpperRow, CInt(DispDate(1)))
        t2 = DispRecord(UpperRow, DispDate(1) + 1)
        cdt1 = t1
        cdt2 = t2
        JK_SettingDisplayBoard((IIf(NewWinFlag > 0, Frm11_New, Me)), 0)

    End Sub

    ''' <summary>
    ''' Product pending-order summary, built in the same way as the party summary but calling the
    ''' product-level report method.
    ''' </summary>
    Sub mnuanalysisprofitorderinrptproductsummary_Click()

        On Error Resume Next


        Dim rowcnt As Object
        Dim colcnt As Object
        Dim t1 As Date
        Dim t2 As Date
        Dim objPmsEssreportnet As New PmsEssReportNet.ReportEssNet
        Dim Frm11_New As New Form11New
        Dim Frm11_New1 As New Form11New

        t1 = cdt1
        t2 = cdt2

        If NewWinFlag > 0 Then
            Frm11_New = Frm11_New1
            ' The result collection is expected to carry the same "1" and "2" keys as every other
            ' report used here.
            retval2 = objPmsEssreportnet.ProductPendingOrderSummary_Main_Fast(Frm11_New, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Frm11_New1.MSHFlexGrid1.Focus()
        Else

            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = objPmsEssreportnet.ProductPendingOrderSummary_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        Dim UpperRow As Integer
        Dim DispDate() As String

        ' DispStack is updated only after the grid copy, so the copy loop fills DispRecord rows
        ' before the stack level changes.
        DispStack = retval2.Item("1")

        UpperRow = retval2.Item("1")
        DispDate = Split(DispRecord(UpperRow, 0), "|PMS|")
        t1 = DispRecord(UpperRow, CInt(DispDate(1)))
        t2 = DispRecord(UpperRow, DispDate(1) + 1)
        cdt1 = t1
        cdt2 = t2
        JK_SettingDisplayBoard((IIf(NewWinFlag > 0, (Frm11_New), (Me))), 0)


    End Sub

    ''' <summary>
    ''' Wired to the menu click; runs the date-wise product profit report.
    ''' </summary>
    Sub mnuanalysisprofitproductdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitproductdatewise.Click

        On Error Resume Next


        Dim rowcnt As Object
        Dim colcnt As Object
        Dim t1 As Date
        Dim t2 As Date
        Dim objPmsEssreportnet As New PmsEssReportNet.ReportEssNet
        Dim Frm11_New As New Form11New
        Dim Frm11_New1 As New Form11New

        t1 = cdt1
        t2 = cdt2

        If NewWinFlag > 0 Then
            Frm11_New = Frm11_New1
            ' Called with the local dates t1 and t2, the shared DispStack and DispRecord, and the
            ' fixed "", "" and 0 arguments.
            retval2 = objPmsEssreportnet.ProfitProductDateWise_Main(Frm11_New, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Frm11_New1.MSHFlexGrid1.Focus()
        Else

            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = objPmsEssreportnet.ProfitProductDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DataArr As Object = retval2.Item("2")
            For rowcnt = LBound(DataArr, 1) To UBound(DataArr, 1)
                For colcnt = LBound(DataArr, 2) To UBound(DataArr, 2)
                    DispRecord(rowcnt, colcnt) = DataArr(rowcnt, colcnt)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        Dim UpperRow As Integer
        Dim DispDate() As String

        DispStack = retval2.Item("1")
        UpperRow = retval2.Item("1")
        ' If the header cell has no "|PMS|" separator, DispDate(1) does not exist, the date lines
        ' fail, and the error handling leaves cdt1 and cdt2 with the values copied from t1 and t2
        ' before the report ran.
        DispDate = Split(DispRecord(UpperRow, 0), "|PMS|")
        t1 = DispRecord(UpperRow, CInt(DispDate(1)))
        t2 = DispRecord(UpperRow, DispDate(1) + 1)
        cdt1 = t1
        cdt2 = t2
        ' The board is refreshed for the form that holds the report, either the new window or this
        ' form.
        JK_SettingDisplayBoard((IIf(NewWinFlag > 0, Frm11_New, Me)), 0)

    End Sub

End Class
