' Menu handlers that each run one report through a PmsSmEssNet object and show it either on this
' form or on a new Extra1New form. Every handler takes the same path: seed the date range from the
' shared PMS.cdt1 and PMS.cdt2, call the report method with the connection string, DispStack and
' DispRecord, and copy the returned grid cell by cell into DispRecord. It then sets DispStack from
' the returned depth and reads a from/to date pair back out of DispRecord into PMS.cdt1 and
' PMS.cdt2, so the next report starts from those dates. JK_SettingDisplayBoard runs last, after
' DispRecord and DispStack hold the new report.
Option Strict Off
Option Explicit On

Imports System
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub mnurptgodownwisetransfer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisetransfer.Click
        ' With Resume Next a failing statement is skipped and the handler carries on; if the
        ' report call itself fails, retval2 keeps the value left by the previous report and the
        ' later steps read that.
        On Error Resume Next
        Dim retarr As Object
        Dim r As Object
        Dim c As Object
        Dim a(,) As String
        Dim DateFr As Date
        Dim DateTo As Date

        ' The report range starts from the shared dates and is written back to them at the end of
        ' the handler.
        DateFr = PMS.cdt1 : DateTo = PMS.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim Extraobj As New Extra1New
        Dim Extraobj2 As New Extra1New

        ' NewWinFlag above zero sends the report to a separate Extra1New instance instead of
        ' clearing and reusing this form.
        If NewWinFlag > 0 Then
            ' Both local names now refer to the same new form, so the IIf at the end passes the
            ' form that actually received the report.
            Extraobj = Extraobj2
            retval2 = obj.StockTransferReport_MAIN(Extraobj, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' The result is read by key: "2" holds the two-dimensional report grid and "1" the new
            ' stack depth.
            retarr = retval2.Item("2")
            ' The copy walks the returned array's own bounds, so DispRecord must reach at least
            ' those bounds; under Resume Next any cell outside it is skipped rather than ending
            ' the loop.
            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r
            Extraobj2.MSHFlexGrid1.Focus()
        Else
            ' The same-window path clears this form and hides both combos before the report is
            ' drawn on Me.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = obj.StockTransferReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")

            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r

            MSHFlexGrid1.Focus()
        End If

        ' The same depth is kept as a Short in DispStack and as an Integer in i, which then picks
        ' the row whose column 0 describes where the dates are.
        DispStack = CShort(retval2.Item("1"))
        Dim i As Integer
        Dim vardata() As String
        i = CInt(retval2.Item("1"))
        ' Column 0 of that row holds fields joined by "|PMS|": field 2 is a row index and field 1
        ' the column of the from-date, with the to-date in the next column. For "x|PMS|4|PMS|7"
        ' the dates come from row 7, columns 4 and 5.
        vardata = Split(DispRecord(i, 0), "|PMS|")
        i = CInt(Val(vardata(2)))
        DateFr = CDate(DispRecord(i, vardata(1)))
        ' With Option Strict Off, vardata(1) + 1 converts the text to a number, so "4" gives
        ' column 5 rather than the string "41".
        DateTo = CDate(DispRecord(i, vardata(1) + 1))
        PMS.cdt1 = DateFr : PMS.cdt2 = DateTo
        ' IIf evaluates both arguments and hands JK_SettingDisplayBoard the new form when
        ' NewWinFlag is set, otherwise this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Extraobj, Me), 0)

    End Sub


    ''' <summary>
    ''' Same flow as the handler above, with NK_OrderinBillwise210713_Main producing the report.
    ''' </summary>
    Public Sub mnurptgodownwisetransferproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisetransferproduct.Click
        On Error Resume Next
        Dim retarr As Object
        Dim r As Object
        Dim c As Object
        Dim a(,) As String
        Dim DateFr As Date
        Dim DateTo As Date

        DateFr = PMS.cdt1 : DateTo = PMS.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim Extraobj As New Extra1New
        Dim Extraobj2 As New Extra1New
        If NewWinFlag > 0 Then
            Extraobj = Extraobj2
            ' The new form is passed as the report's host, so the report draws on it rather than
            ' on Me.
            retval2 = obj.NK_OrderinBillwise210713_Main(Extraobj, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r
            Extraobj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' On this path the report is drawn on the cleared current form.
            retval2 = obj.NK_OrderinBillwise210713_Main(Me, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")

            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r

            MSHFlexGrid1.Focus()
        End If

        DispStack = CShort(retval2.Item("1"))
        Dim i As Integer
        Dim vardata() As String
        ' Row selection, date columns and the write-back to PMS dates follow the same "|PMS|"
        ' layout as the first handler.
        i = CInt(retval2.Item("1"))
        vardata = Split(DispRecord(i, 0), "|PMS|")
        i = CInt(Val(vardata(2)))
        DateFr = CDate(DispRecord(i, vardata(1)))
        DateTo = CDate(DispRecord(i, vardata(1) + 1))
        PMS.cdt1 = DateFr : PMS.cdt2 = DateTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Extraobj, Me), 0)

    End Sub


    ''' <summary>
    ''' Same flow again, with NK_SALESMANLEDGER_MAIN as the report call.
    ''' </summary>
    Public Sub mnurptledgerSalesManWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptledgerSalesManWise.Click
        On Error Resume Next
        Dim retarr As Object
        Dim r As Object
        Dim c As Object
        Dim a(,) As String
        Dim DateFr As Date
        Dim DateTo As Date

        DateFr = PMS.cdt1 : DateTo = PMS.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim Extraobj As New Extra1New
        Dim Extraobj2 As New Extra1New
        If NewWinFlag > 0 Then
            Extraobj = Extraobj2
            ' Only the first three array bounds and the result keys matter to this handler; the
            ' trailing empty strings and zero are passed unchanged.
            retval2 = obj.NK_SALESMANLEDGER_MAIN(Extraobj, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r
            Extraobj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = obj.NK_SALESMANLEDGER_MAIN(Me, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")

            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r

            MSHFlexGrid1.Focus()
        End If


        ' DispStack is updated only after DispRecord holds the copied rows, so the row it points
        ' at already contains the new report.
        DispStack = CShort(retval2.Item("1"))
        Dim i As Integer
        Dim vardata() As String
        i = CInt(retval2.Item("1"))
        vardata = Split(DispRecord(i, 0), "|PMS|")
        i = CInt(Val(vardata(2)))
        DateFr = CDate(DispRecord(i, vardata(1)))
        DateTo = CDate(DispRecord(i, vardata(1) + 1))
        PMS.cdt1 = DateFr : PMS.cdt2 = DateTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Extraobj, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow, with AS_BrandWiseMonthlyReport_201111_Main as the report call.
    ''' </summary>
    Public Sub mnurptlevelBrandMonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlevelBrandMonthly.Click
        On Error Resume Next
        Dim retarr As Object
        Dim r As Object
        Dim c As Object
        Dim a(,) As String
        Dim DateFr As Date
        Dim DateTo As Date

        DateFr = PMS.cdt1 : DateTo = PMS.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim Extraobj As New Extra1New
        Dim Extraobj2 As New Extra1New
        If NewWinFlag > 0 Then
            Extraobj = Extraobj2
            ' The dates are passed in from PMS.cdt1 and PMS.cdt2, and the range is taken
            ' afterwards from DispRecord, not from these locals.
            retval2 = obj.AS_BrandWiseMonthlyReport_201111_Main(Extraobj, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r
            Extraobj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = obj.AS_BrandWiseMonthlyReport_201111_Main(Me, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")

            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r

            MSHFlexGrid1.Focus()
        End If

        DispStack = CShort(retval2.Item("1"))
        Dim i As Integer
        Dim vardata() As String
        i = CInt(retval2.Item("1"))
        vardata = Split(DispRecord(i, 0), "|PMS|")
        i = CInt(Val(vardata(2)))
        DateFr = CDate(DispRecord(i, vardata(1)))
        DateTo = CDate(DispRecord(i, vardata(1) + 1))
        ' Writing back to the shared dates means the next menu report opens with this report's
        ' range.
        PMS.cdt1 = DateFr : PMS.cdt2 = DateTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Extraobj, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow, with AS_SaleReport_Party_BrandWise_231111_Main, except that this handler stops
    ''' when no result comes back.
    ''' </summary>
    Public Sub mnurptlevelBrandwiseSale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlevelBrandwiseSale.Click
        On Error Resume Next
        Dim retarr As Object
        Dim r As Object
        Dim c As Object
        Dim a(,) As String
        Dim DateFr As Date
        Dim DateTo As Date

        DateFr = PMS.cdt1 : DateTo = PMS.cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim Extraobj As New Extra1New
        Dim Extraobj2 As New Extra1New
        If NewWinFlag > 0 Then
            Extraobj = Extraobj2
            retval2 = obj.AS_SaleReport_Party_BrandWise_231111_Main(Extraobj, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' A Nothing result exits at once, so DispRecord, DispStack, the shared dates and the
            ' display board are all left as they were.
            If retval2 Is Nothing Then Exit Sub
            retarr = retval2.Item("2")
            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r
            Extraobj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = obj.AS_SaleReport_Party_BrandWise_231111_Main(Me, ADOStrcnn, UseReportDateUniv, DateFr, DateTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' The same early exit on the current-form path keeps the cleared form from being
            ' followed by a stack and date update.
            If retval2 Is Nothing Then Exit Sub
            retarr = retval2.Item("2")

            For r = LBound(retarr, 1) To UBound(retarr, 1)
                For c = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(r, c) = retarr(r, c)
                Next c
            Next r

            MSHFlexGrid1.Focus()
        End If

        ' This point is reached only with a result, so the depth and date pair come from this
        ' report.
        DispStack = CShort(retval2.Item("1"))
        Dim i As Integer
        Dim vardata() As String
        i = CInt(retval2.Item("1"))
        vardata = Split(DispRecord(i, 0), "|PMS|")
        i = CInt(Val(vardata(2)))
        DateFr = CDate(DispRecord(i, vardata(1)))
        DateTo = CDate(DispRecord(i, vardata(1) + 1))
        PMS.cdt1 = DateFr : PMS.cdt2 = DateTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Extraobj, Me), 0)

    End Sub


End Class
