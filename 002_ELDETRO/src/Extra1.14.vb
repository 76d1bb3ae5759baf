' Handles five report menu clicks on the Extra1 form, and every handler runs the same sequence.
' Each one calls a single PmsSmEssNet report routine with the shared connection, date range,
' DispStack and DispRecord, then copies the returned two-dimensional result into DispRecord. A
' positive NewWinFlag sends the report to a newly created Extra1 instance; otherwise this form is
' cleared and reused. Afterwards each handler takes the new stack index from the result, reads a
' row and column pointer from that DispRecord row, and stores the dates found there in cdt1 and
' cdt2 before JK_SettingDisplayBoard runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Runs Nk_Co_SDSKUwiseMnthwiseValVol_Main and records its output and date range. The four
    ''' handlers below differ from this one only in the routine they call.
    ''' </summary>
    Public Sub mnurptCo_SD_SKUwise_MnthwiseValVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptCo_SD_SKUwise_MnthwiseValVol.Click
        ' Any runtime error skips to the next statement. A failed read therefore leaves the
        ' affected variable holding its earlier value instead of stopping the handler.
        On Error Resume Next
        Dim i As Object
        Dim Count As Object
        Dim temp As Object
        Dim CurrentSalesDate1 As Date
        Dim CurrentSalesDate2 As Date
        ' The report starts from the date range left in cdt1 and cdt2 by the previous report or by
        ' other code.
        CurrentSalesDate1 = cdt1
        CurrentSalesDate2 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        ' Both instances are created on every click, but only NewWin is used. NewWin_Definst is
        ' pointed at it below, so the report fills the same form that later receives focus.
        Dim NewWin_Definst As New Extra1
        Dim NewWin As New Extra1

        ' Any NewWinFlag above zero sends output to the new window, and the current form's grid
        ' and combos are left untouched.
        If NewWinFlag > 0 Then
            NewWin_Definst = NewWin
            retval2 = obj.Nk_Co_SDSKUwiseMnthwiseValVol_Main(NewWin_Definst, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Item "2" of the result holds a two-dimensional array. Every cell within its bounds
            ' is copied into the same position in DispRecord, and cells outside those bounds keep
            ' their previous contents.
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            ' Only the same-form branch clears the form and hides Combo1 and Combo2 before the
            ' report writes into Me.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.Nk_Co_SDSKUwiseMnthwiseValVol_Main(Me, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" becomes the new DispStack value. The same item is also read below as the row
        ' whose first cell holds the date pointer.
        DispStack = retval2.Item("1")

        Dim temp0() As String
        Dim index1 As Integer
        index1 = retval2.Item("1")
        ' The first cell of the stack row is split on "|PMS|". Part 1 gives a column and part 2
        ' gives a row. For example, "x|PMS|3|PMS|7" yields column "3" and row 7.
        temp0 = Split(DispRecord(index1, 0), "|PMS|")
        index1 = Val(temp0(2))
        ' Continuing the example, the start date comes from DispRecord(7, 3). With Option Strict
        ' Off, "3" + 1 evaluates to 4, so the end date comes from DispRecord(7, 4).
        CurrentSalesDate1 = DispRecord(index1, temp0(1))
        CurrentSalesDate2 = DispRecord(index1, temp0(1) + 1)

        ' The dates are written back to the shared cdt1 and cdt2 so the next report click starts
        ' from them.
        cdt1 = CurrentSalesDate1
        cdt2 = CurrentSalesDate2

        ' Called last, after DispStack and the dates are set, and always on Me, even when the
        ' report went to a new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence as the handler above, using as_TopCustomerReport_031211_Main as the report
    ''' routine.
    ''' </summary>
    Public Sub mnurptExtra_10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_10.Click
        On Error Resume Next
        Dim i As Object
        Dim Count As Object
        Dim temp As Object
        Dim CurrentSalesDate1 As Date
        Dim CurrentSalesDate2 As Date
        CurrentSalesDate1 = cdt1
        CurrentSalesDate2 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim NewWin_Definst As New Extra1
        Dim NewWin As New Extra1

        If NewWinFlag > 0 Then
            NewWin_Definst = NewWin
            ' NewWin_Definst now refers to NewWin, so the report output and the later focus call
            ' target the same new form.
            retval2 = obj.as_TopCustomerReport_031211_Main(NewWin_Definst, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_TopCustomerReport_031211_Main(Me, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack index and date pointer come only from this call's result, even in the
        ' new-window branch.
        DispStack = retval2.Item("1")

        Dim temp0() As String
        Dim index1 As Integer
        index1 = retval2.Item("1")
        temp0 = Split(DispRecord(index1, 0), "|PMS|")
        index1 = Val(temp0(2))
        CurrentSalesDate1 = DispRecord(index1, temp0(1))
        CurrentSalesDate2 = DispRecord(index1, temp0(1) + 1)

        cdt1 = CurrentSalesDate1
        cdt2 = CurrentSalesDate2

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, using as_BillWiseSaleReportSalesManWise_041211_Main.
    ''' </summary>
    Public Sub mnurptExtra_11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_11.Click
        On Error Resume Next
        Dim i As Object
        Dim Count As Object
        Dim temp As Object
        Dim CurrentSalesDate1 As Date
        Dim CurrentSalesDate2 As Date
        CurrentSalesDate1 = cdt1
        CurrentSalesDate2 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim NewWin_Definst As New Extra1
        Dim NewWin As New Extra1

        ' If NewWinFlag is zero or negative, this form is cleared and reused for the report.
        If NewWinFlag > 0 Then
            NewWin_Definst = NewWin
            retval2 = obj.as_BillWiseSaleReportSalesManWise_041211_Main(NewWin_Definst, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_BillWiseSaleReportSalesManWise_041211_Main(Me, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim temp0() As String
        Dim index1 As Integer
        index1 = retval2.Item("1")
        temp0 = Split(DispRecord(index1, 0), "|PMS|")
        ' Val returns 0 for a non-numeric part, so the dates would then be read from row 0. If the
        ' split yields fewer than three parts, the indexing error is skipped and index1 keeps the
        ' stack index.
        index1 = Val(temp0(2))
        CurrentSalesDate1 = DispRecord(index1, temp0(1))
        CurrentSalesDate2 = DispRecord(index1, temp0(1) + 1)

        cdt1 = CurrentSalesDate1
        cdt2 = CurrentSalesDate2

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, using AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main.
    ''' </summary>
    Public Sub mnurptExtra_12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_12.Click
        On Error Resume Next
        Dim i As Object
        Dim Count As Object
        Dim temp As Object
        Dim CurrentSalesDate1 As Date
        Dim CurrentSalesDate2 As Date
        CurrentSalesDate1 = cdt1
        CurrentSalesDate2 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim NewWin_Definst As New Extra1
        Dim NewWin As New Extra1

        If NewWinFlag > 0 Then
            NewWin_Definst = NewWin
            retval2 = obj.AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main(NewWin_Definst, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' The copy loops use the result array's own lower and upper bounds in both dimensions,
            ' not those of DispRecord.
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main(Me, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim temp0() As String
        Dim index1 As Integer
        index1 = retval2.Item("1")
        temp0 = Split(DispRecord(index1, 0), "|PMS|")
        index1 = Val(temp0(2))
        CurrentSalesDate1 = DispRecord(index1, temp0(1))
        CurrentSalesDate2 = DispRecord(index1, temp0(1) + 1)

        cdt1 = CurrentSalesDate1
        cdt2 = CurrentSalesDate2

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, using as_SalesVsCompanyVsSalesMan_111211_Main.
    ''' </summary>
    Public Sub mnurptExtra_13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_13.Click
        On Error Resume Next
        Dim i As Object
        Dim Count As Object
        Dim temp As Object
        Dim CurrentSalesDate1 As Date
        Dim CurrentSalesDate2 As Date
        CurrentSalesDate1 = cdt1
        CurrentSalesDate2 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim NewWin_Definst As New Extra1
        Dim NewWin As New Extra1

        If NewWinFlag > 0 Then
            NewWin_Definst = NewWin
            retval2 = obj.as_SalesVsCompanyVsSalesMan_111211_Main(NewWin_Definst, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_SalesVsCompanyVsSalesMan_111211_Main(Me, ADOStrcnn, UseReportDateUniv, CurrentSalesDate1, CurrentSalesDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            temp = retval2.Item("2")
            For Count = LBound(temp, 1) To UBound(temp, 1)
                For i = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(Count, i) = temp(Count, i)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim temp0() As String
        Dim index1 As Integer
        index1 = retval2.Item("1")
        temp0 = Split(DispRecord(index1, 0), "|PMS|")
        index1 = Val(temp0(2))
        ' If either cell cannot be converted to a Date, the error is skipped and the date keeps
        ' the value loaded from cdt1 or cdt2 at entry.
        CurrentSalesDate1 = DispRecord(index1, temp0(1))
        CurrentSalesDate2 = DispRecord(index1, temp0(1) + 1)

        cdt1 = CurrentSalesDate1
        cdt2 = CurrentSalesDate2

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
