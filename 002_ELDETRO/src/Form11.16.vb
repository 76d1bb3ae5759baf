' Four menu handlers on Form11 run analysis reports and show the results in the form's grid, and
' all four follow the same flow. Each passes the current date range, the shared DispStack and
' DispRecord display history, the connection string and the login operator to a report routine. It
' gets back a collection whose item "2" is a two-dimensional array that is copied into DispRecord,
' and whose item "1" is the new stack depth. The handler then reloads the global dates cdt1 and
' cdt2 from the record at that depth and refreshes the display board.
Imports PmsEngToHinConverterNet4v2.EngToHincon
Imports PmsGlobleCom.ObjProperties.Properties
Imports System.Data.OleDb

Imports System.Globalization.CultureInfo
Imports System.Web.Script.Serialization
Imports System.Management
Imports MANTRA.MFS100
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the invoice-head sales analysis through PmsEssReportNet, sending the output either to a
    ''' separate Form11 or to this form, depending on NewWinFlag.
    ''' </summary>
    Public Sub mnuanalysisprofitinvoicehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitinvoicehead.Click
		Dim PartyDate As Object
        Dim RowNum As Integer
        Dim Arr() As String
        Dim Intj, Intk As Object

        ' The report works on these local copies, and the globals cdt1 and cdt2 are only
        ' reassigned from the stored display record at the end.
        Dim cdt1X As Date = cdt1
        Dim cdt2X As Date = cdt2

        ' From here on, a failing statement is skipped and the next one runs. If the report call
        ' fails, retval2 keeps whatever value it had before, and the copy and date steps run on
        ' that value.
        On Error Resume Next
        Dim obj As New PmsEssReportNet.ReportEssNet

        Dim frm10obj As New Form11
        Dim frm11obj As New Form11

        ' A positive NewWinFlag directs the report at a freshly created Form11 and focuses that
        ' form's grid. Otherwise this form is cleared, both combo boxes are hidden, and the report
        ' fills this form.
        If NewWinFlag > 0 Then
            frm10obj = frm11obj
            retval2 = obj.SalesAnalysisByInvoiceHead_Main(frm10obj, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator, "", "", 0)
            PartyDate = retval2.Item("2")
            ' The bounds are read from the returned array for each dimension, so every cell of the
            ' result overwrites the cell with the same index in DispRecord.
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            frm11obj.MSHFlexGrid1.Focus()
        Else
            ' Clearing first removes the previous report's contents before the new one is written
            ' into this form's grid.
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SalesAnalysisByInvoiceHead_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator, "", "", 0)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Item "1" is stored both as the new display stack depth and as the DispRecord row that
        ' holds the saved dates.
        DispStack = retval2.Item("1")
        RowNum = retval2.Item("1")
        ' Column 0 of that row holds text split on "|PMS|". The second part is treated as the
        ' column index where the start date is kept, and the end date sits in the next column.
        Arr = Split(DispRecord(RowNum, 0), "|PMS|")
        ' For example, if item "1" is 3 and DispRecord(3, 0) is "x|PMS|5", then Arr(1) is "5", so
        ' cdt1X comes from column 5 and cdt2X from column 6. The addition converts "5" to a number
        ' before adding 1.
        cdt1X = DispRecord(RowNum, Arr(1))
        cdt2X = DispRecord(RowNum, Arr(1) + 1)
        cdt1 = cdt1X
        cdt2 = cdt2X
        ' The display board refresh and the date restore above always act on Me, even when the
        ' report was sent to the separate form.
        JK_SettingDisplayBoard((Me), 0)

	End Sub
    ''' <summary>
    ''' Runs the sale-transfer invoice loss report through PmsEssReport2Net, using the same window
    ''' choice, result copy and date restore as the invoice-head handler.
    ''' </summary>
    Public Sub mnuanalysisprofitlossproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitlossproduct.Click
        Dim PartyDate As Object
        Dim RowNum As Integer
        Dim Arr() As String
        Dim Intj, Intk As Object

        Dim cdt1X As Date = cdt1
        Dim cdt2X As Date = cdt2

        ' As in the other handlers, errors from this point onward are skipped rather than raised.
        On Error Resume Next
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net

        Dim frm10obj As New Form11
        Dim frm11obj As New Form11


        If NewWinFlag > 0 Then
            frm10obj = frm11obj
            retval2 = obj.SK_SaleTransferInvLossReport_Main(frm10obj, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator, "", "", 0)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            frm11obj.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_SaleTransferInvLossReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator, "", "", 0)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        RowNum = retval2.Item("1")
        Arr = Split(DispRecord(RowNum, 0), "|PMS|")
        cdt1X = DispRecord(RowNum, Arr(1))
        cdt2X = DispRecord(RowNum, Arr(1) + 1)
        cdt1 = cdt1X
        cdt2 = cdt2X
        JK_SettingDisplayBoard((Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the party-product order-in report with a shorter argument list that has no trailing
    ''' filter strings or zero flag, then restores the dates in the same way.
    ''' </summary>
    Private Sub mnuanalysisprofitorderinrptpartyproduct_Click()
        Dim PartyDate As Object
        Dim RowNum As Integer
        Dim Arr() As String
        Dim Intj, Intk As Object

        Dim cdt1X As Date = cdt1
        Dim cdt2X As Date = cdt2

        On Error Resume Next
        Dim obj As Object

        Dim frm10obj As New Form11
        Dim frm11obj As New Form11


        If NewWinFlag > 0 Then
            frm10obj = frm11obj
            retval2 = obj.PartyProductByOrderIn_Main(frm10obj, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            frm11obj.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.PartyProductByOrderIn_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        RowNum = retval2.Item("1")
        Arr = Split(DispRecord(RowNum, 0), "|PMS|")
        cdt1X = DispRecord(RowNum, Arr(1))
        cdt2X = DispRecord(RowNum, Arr(1) + 1)
        cdt1 = cdt1X
        cdt2 = cdt2X
        JK_SettingDisplayBoard((Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the party pending-order summary with the same short argument list, window choice and
    ''' date restore as the order-in product handler.
    ''' </summary>
    Private Sub mnuanalysisprofitorderinrptpartysummary_Click()
        Dim PartyDate As Object
        Dim RowNum As Integer
        Dim Arr() As String
        Dim Intj, Intk As Object

        Dim cdt1X As Date = cdt1
        Dim cdt2X As Date = cdt2

        On Error Resume Next
        Dim obj As Object

        Dim frm10obj As New Form11
        Dim frm11obj As New Form11


        If NewWinFlag > 0 Then
            frm10obj = frm11obj
            retval2 = obj.PartyPendingOrderSummary_Main(frm10obj, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            frm11obj.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.PartyPendingOrderSummary_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1X, cdt2X, DispStack, DispRecord, LoginOperator)
            PartyDate = retval2.Item("2")
            For Intj = LBound(PartyDate, 1) To UBound(PartyDate, 1)
                For Intk = LBound(PartyDate, 2) To UBound(PartyDate, 2)
                    DispRecord(Intj, Intk) = PartyDate(Intj, Intk)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' The row index comes from the returned stack depth, so a result that sets no "|PMS|"
        ' marker in column 0 leaves Arr without a second element. The following date reads then
        ' fail and are skipped.
        DispStack = retval2.Item("1")
        RowNum = retval2.Item("1")
        Arr = Split(DispRecord(RowNum, 0), "|PMS|")
        cdt1X = DispRecord(RowNum, Arr(1))
        cdt2X = DispRecord(RowNum, Arr(1) + 1)
        cdt1 = cdt1X
        cdt2 = cdt2X
        JK_SettingDisplayBoard((Me), 0)
    End Sub

End Class
