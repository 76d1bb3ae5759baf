' Five menu handlers each run one report from the PmsSmEssNet library and show it in an Extra1New
' grid. The report goes to the current form, or to a new form when NewWinFlag is positive. Each
' handler passes the shared dates cdt1 and cdt2, the connection string, DispStack and DispRecord
' to the report's Main method, then copies the matrix returned under key "2" into DispRecord. The
' value under key "1" becomes DispStack and selects a DispRecord row whose first cell leads to the
' date pair written back to cdt1 and cdt2. JK_SettingDisplayBoard then runs last on whichever form
' received the report.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports AxMSHierarchicalFlexGridLib
Imports System.Data.OleDb
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the SKU-wise month-wise value and volume report. The handlers below repeat these steps
    ''' and differ only in the Main method called, plus an analytics key in mnurptExtra_13.
    ''' </summary>
    Public Sub mnurptCo_SD_SKUwise_MnthwiseValVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptCo_SD_SKUwise_MnthwiseValVol.Click
        ' Errors are suppressed, so a failing statement is skipped and every later statement still
        ' runs with whatever values are left, including the date write-back and the display board
        ' call.
        On Error Resume Next

        Dim mat, i, J
        Dim tmpdate1, tmpDate2 As Date
        ' Working copies of the shared date range. They are sent to the report, then overwritten
        ' from DispRecord before being stored back into cdt1 and cdt2.
        tmpdate1 = cdt1 : tmpDate2 = cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim x As New Extra1New
        Dim y As New Extra1New

        If NewWinFlag > 0 Then
            ' After this, x and y are the same new form, so the report, the grid focus and the
            ' final JK_SettingDisplayBoard call all act on one window. The form first created for
            ' x is dropped.
            x = y
            retval2 = obj.Nk_Co_SDSKUwiseMnthwiseValVol_Main(x, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            ' Copies cell by cell within the matrix's own bounds, so DispRecord must be at least
            ' that large. Cells outside the matrix keep their earlier contents.
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            y.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form: it is cleared and both combo boxes are hidden before the report
            ' fills it, in either order relative to the copy below.
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.Nk_Co_SDSKUwiseMnthwiseValVol_Main(Me, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            Me.MSHFlexGrid1.Focus()
        End If
        ' Key "1" holds the stack position of the new report. The same value serves below as a row
        ' index into DispRecord.
        DispStack = retval2("1")
        'Call the Previous Date selection
        Dim zz As Integer
        Dim zzz() As String
        zz = retval2("1")
        ' The row's first cell holds fields joined by "|PMS|". Field 2 gives the row and field 1
        ' the column of the start date, and the end date sits in the next column. For example,
        ' "a|PMS|3|PMS|7" reads the dates from DispRecord(7, 3) and DispRecord(7, 4).
        zzz = Split(DispRecord(zz, 0), "|PMS|")
        zz = Val(zzz(2))
        tmpdate1 = DispRecord(zz, zzz(1))
        ' With Option Strict Off, the string field plus 1 is added numerically, so "3" + 1 gives
        ' column 4 rather than "31".
        tmpDate2 = DispRecord(zz, zzz(1) + 1)
        ' Storing the dates back makes the next report handler start from this report's date
        ' range.
        cdt1 = tmpdate1 : cdt2 = tmpDate2
        ' IIf picks x when a new window was opened and this form otherwise. With NewWinFlag at
        ' zero, x is an unused new form and is never shown.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, x, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the first handler, for the top customer report.
    ''' </summary>
    Public Sub mnurptExtra_10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_10.Click
        On Error Resume Next

        Dim mat, i, J
        Dim tmpdate1, tmpDate2 As Date
        tmpdate1 = cdt1 : tmpDate2 = cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim x As New Extra1New
        Dim y As New Extra1New

        If NewWinFlag > 0 Then
            x = y
            ' In a new window the report is built into x, which is y, so the focus call on y below
            ' targets the same grid.
            retval2 = obj.as_TopCustomerReport_031211_Main(x, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            y.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_TopCustomerReport_031211_Main(Me, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        'Call the Previous Date selection
        Dim zz As Integer
        Dim zzz() As String
        zz = retval2("1")
        zzz = Split(DispRecord(zz, 0), "|PMS|")
        zz = Val(zzz(2))
        ' Same "|PMS|" lookup as the first handler: row from field 2, start column from field 1.
        tmpdate1 = DispRecord(zz, zzz(1))
        tmpDate2 = DispRecord(zz, zzz(1) + 1)
        cdt1 = tmpdate1 : cdt2 = tmpDate2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, x, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow, for the bill-wise sales report by salesman.
    ''' </summary>
    Public Sub mnurptExtra_11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_11.Click
        On Error Resume Next

        Dim mat, i, J
        Dim tmpdate1, tmpDate2 As Date
        tmpdate1 = cdt1 : tmpDate2 = cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim x As New Extra1New
        Dim y As New Extra1New

        If NewWinFlag > 0 Then
            x = y
            ' The current cdt1 and cdt2, possibly set by a previous report, are passed in as the
            ' starting range.
            retval2 = obj.as_BillWiseSaleReportSalesManWise_041211_Main(x, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            y.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_BillWiseSaleReportSalesManWise_041211_Main(Me, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        'Call the Previous Date selection
        Dim zz As Integer
        Dim zzz() As String
        zz = retval2("1")
        ' The row used is the stack position returned in key "1", so the split only works if the
        ' report filled that row's first cell.
        zzz = Split(DispRecord(zz, 0), "|PMS|")
        zz = Val(zzz(2))
        tmpdate1 = DispRecord(zz, zzz(1))
        tmpDate2 = DispRecord(zz, zzz(1) + 1)
        cdt1 = tmpdate1 : cdt2 = tmpDate2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, x, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow, for the salesman bill-series-wise collection sheet.
    ''' </summary>
    Public Sub mnurptExtra_12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_12.Click
        On Error Resume Next

        Dim mat, i, J
        Dim tmpdate1, tmpDate2 As Date
        tmpdate1 = cdt1 : tmpDate2 = cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim x As New Extra1New
        Dim y As New Extra1New

        If NewWinFlag > 0 Then
            x = y
            ' DispStack and DispRecord are passed in before being updated, so the report sees the
            ' state left by earlier reports.
            retval2 = obj.AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main(x, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            y.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main(Me, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        'Call the Previous Date selection
        Dim zz As Integer
        Dim zzz() As String
        zz = retval2("1")
        zzz = Split(DispRecord(zz, 0), "|PMS|")
        zz = Val(zzz(2))
        ' Start and end dates come from adjacent columns of the same DispRecord row.
        tmpdate1 = DispRecord(zz, zzz(1))
        tmpDate2 = DispRecord(zz, zzz(1) + 1)
        cdt1 = tmpdate1 : cdt2 = tmpDate2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, x, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow, for the sales versus company versus salesman report. This handler also sets an
    ''' analytics report key on the form that shows it.
    ''' </summary>
    Public Sub mnurptExtra_13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_13.Click
        On Error Resume Next

        Dim mat, i, J
        Dim tmpdate1, tmpDate2 As Date
        tmpdate1 = cdt1 : tmpDate2 = cdt2

        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim x As New Extra1New
        Dim y As New Extra1New

        If NewWinFlag > 0 Then
            x = y
            retval2 = obj.as_SalesVsCompanyVsSalesMan_111211_Main(x, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            ' The key goes on x, the form holding the report in a new window, and is set after the
            ' data copy and before the grid gets focus.
            x.SetAnalyticsReportKey("SalesMan_Contribution_CompanySalesManWiseContributionReport")
            y.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_SalesVsCompanyVsSalesMan_111211_Main(Me, ADOStrcnn, UseReportDateUniv, tmpdate1, tmpDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mat = retval2("2")
            For i = LBound(mat, 1) To UBound(mat, 1)
                For J = LBound(mat, 2) To UBound(mat, 2)
                    DispRecord(i, J) = mat(i, J)
                Next J
            Next i
            ' In the reuse branch the key is set on this form instead, at the same point in the
            ' sequence.
            SetAnalyticsReportKey("SalesMan_Contribution_CompanySalesManWiseContributionReport")
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        'Call the Previous Date selection
        Dim zz As Integer
        Dim zzz() As String
        zz = retval2("1")
        zzz = Split(DispRecord(zz, 0), "|PMS|")
        zz = Val(zzz(2))
        tmpdate1 = DispRecord(zz, zzz(1))
        tmpDate2 = DispRecord(zz, zzz(1) + 1)
        cdt1 = tmpdate1 : cdt2 = tmpDate2
        ' Runs on x or this form, matching the form that received the report and the analytics
        ' key.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, x, Me), 0)
    End Sub
End Class
