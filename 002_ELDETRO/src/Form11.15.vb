' Five menu handlers run profit analysis reports through PmsEssReportNet.ReportEssNet and load
' each result into the shared DispRecord array. Each handler reads the current date range from
' cdt1/cdt2 and passes it to a report *_Main method with the connection string, date settings,
' DispStack, DispRecord and operator. It then copies the returned item "2" array into DispRecord
' cell by cell. Item "1" is a row index whose column 0 tells where the new dates sit; those dates
' go back to cdt1/cdt2 before JK_SettingDisplayBoard redraws the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bill-wise customer profit report, using ProfitPartyBillWise_Main.
    ''' </summary>
    Public Sub mnuanalysisprofitcustomerbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcustomerbillwise.Click
        ' Any failing statement is skipped and execution carries on with the next one, so the copy
        ' loops and date read-back run even if the report call raised an error.
        On Error Resume Next
        Dim temparray As Object
        Dim i As Object
        Dim j As Object
        Dim SetBaseDate, SetQueryDate As Date

        ' The report starts from the range last stored in cdt1/cdt2, which this handler overwrites
        ' at its end.
        SetBaseDate = cdt1 : SetQueryDate = cdt2

        'Return All Bill Wise report's result in DispRecord Array
        Dim reportObj As New PmsEssReportNet.ReportEssNet()
        Dim objfrm As New Form11
        ' Only objfrm1 is handed to the report and focused in the new-window branch, because
        ' objfrm is reassigned to it.
        Dim objfrm1 As New Form11

        ' A positive NewWinFlag sends output to a fresh Form11 instance and leaves this form's
        ' grid and combos untouched.
        If NewWinFlag > 0 Then
            objfrm = objfrm1
            retval2 = reportObj.ProfitPartyBillWise_Main(objfrm, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            ' Item "2" is treated as a two-dimensional array, and the loops walk both dimensions
            ' from LBound to UBound. DispRecord must be at least that large in each dimension;
            ' cells that do not fit are dropped by the error handling above.
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i
            objfrm1.MSHFlexGrid1.Focus()
        Else
            Dim TmpObj As Object
            TmpObj = Nothing
            ' In the same-window branch the current form is cleared before reuse, and the two
            ' combo boxes are hidden so only the report grid shows.
            Form11Clear(TmpObj)

            Combo1.Visible = False
            Combo2.Visible = False

            ' Me is passed here, so the report writes into this form's own grid.
            retval2 = reportObj.ProfitPartyBillWise_Main(Me, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        ' Item "1" becomes both DispStack and the row index of the row that carries the report's
        ' date range.
        DispStack = retval2.Item("1")
        Dim StackItemsCount As Integer = retval2.Item("1")
        ' Column 0 of that row holds a "|PMS|"-delimited string, and its second field names the
        ' column holding the base date. If item "1" is 12 and DispRecord(12, 0) is "x|PMS|5", the
        ' base date comes from DispRecord(12, 5) and the query date from DispRecord(12, 6).
        Dim dateTypes() As String = Split(DispRecord(StackItemsCount, 0), "|PMS|")

        SetBaseDate = DispRecord(StackItemsCount, dateTypes(1))
        ' With Option Strict Off, the string field plus 1 is converted and added numerically, so
        ' "5" gives column 6 rather than text "51".
        SetQueryDate = DispRecord(StackItemsCount, dateTypes(1) + 1)

        ' Storing the range back means the next report from this menu starts from the dates this
        ' report ended with.
        cdt1 = SetBaseDate : cdt2 = SetQueryDate

        ' The display setup always targets Me, in the new-window branch too.
        JK_SettingDisplayBoard(Me)
    End Sub

    ''' <summary>
    ''' Date-wise customer profit report, using ProfitPartyDateWiseSingle_Main. Its flow matches the
    ''' bill-wise handler above.
    ''' </summary>
    Public Sub mnuanalysisprofitcustomerdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcustomerdatewise.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim temparray As Object
        Dim SetBaseDate, SetQueryDate As Date


        'Return All Party Date Wise report's result in DispRecord Array
        Dim reportObj As New PmsEssReportNet.ReportEssNet()

        SetBaseDate = cdt1
        SetQueryDate = cdt2

        Dim objfrm As New Form11
        Dim objfrm1 As New Form11

        If NewWinFlag > 0 Then
            objfrm = objfrm1
            ' The fresh form receives the single-party date-wise output. DispStack and DispRecord
            ' are passed in and then refilled from the returned items.
            retval2 = reportObj.ProfitPartyDateWiseSingle_Main(objfrm, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i
            objfrm1.MSHFlexGrid1.Focus()
        Else
            Dim TmpObj As Object
            TmpObj = Nothing
            Form11Clear(TmpObj)

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = reportObj.ProfitPartyDateWiseSingle_Main(Me, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i

            ' Focus returns to this form's grid once the copy is done, so keyboard navigation
            ' starts on the report.
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2.Item("1")

        Dim StackItemsCount As Integer = retval2.Item("1")
        ' Same date row lookup as the other handlers, so this report must also put its "|PMS|"
        ' marker row at the index returned in item "1".
        Dim dateTypes() As String = Split(DispRecord(StackItemsCount, 0), "|PMS|")

        SetBaseDate = DispRecord(StackItemsCount, dateTypes(1))
        SetQueryDate = DispRecord(StackItemsCount, dateTypes(1) + 1)

        cdt1 = SetBaseDate : cdt2 = SetQueryDate

        JK_SettingDisplayBoard(Me)
    End Sub

    ''' <summary>
    ''' Customer-wise profit report, using ProfitPartyWise_Main, with the same copy and date
    ''' read-back steps.
    ''' </summary>
    Public Sub mnuanalysisprofitcustomerwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcustomerwise.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim temparray As Object
        Dim SetBaseDate, SetQueryDate As Date


        'Return All Party Wise report's result in DispRecord Array
        Dim reportObj As New PmsEssReportNet.ReportEssNet()

        SetBaseDate = cdt1
        SetQueryDate = cdt2

        Dim objfrm As New Form11
        Dim objfrm1 As New Form11


        If NewWinFlag > 0 Then
            objfrm = objfrm1
            retval2 = reportObj.ProfitPartyWise_Main(objfrm, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i
            objfrm1.MSHFlexGrid1.Focus()
        Else
            Dim TmpObj As Object
            TmpObj = Nothing
            Form11Clear(TmpObj)

            Combo1.Visible = False
            Combo2.Visible = False

            ' Only the report method differs from the handlers above; the connection, date and
            ' operator arguments are identical.
            retval2 = reportObj.ProfitPartyWise_Main(Me, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim StackItemsCount As Integer = retval2.Item("1")
        Dim dateTypes() As String = Split(DispRecord(StackItemsCount, 0), "|PMS|")

        SetBaseDate = DispRecord(StackItemsCount, dateTypes(1))
        ' The query date always sits in the column right after the base date.
        SetQueryDate = DispRecord(StackItemsCount, dateTypes(1) + 1)

        cdt1 = SetBaseDate : cdt2 = SetQueryDate

        JK_SettingDisplayBoard(Me)
    End Sub

    ''' <summary>
    ''' Date-wise profit report across all parties, using ProfitDateWise_Main.
    ''' </summary>
    Public Sub mnuanalysisprofitdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitdatewise.Click
        On Error Resume Next
        Dim temparray As Object
        Dim i As Object
        Dim j As Object
        Dim SetBaseDate, SetQueryDate As Date

        SetBaseDate = cdt1
        SetQueryDate = cdt2

        'Return All Date Wise report's result in DispRecord Array
        Dim reportObj As New PmsEssReportNet.ReportEssNet()
        Dim objfrm As New Form11
        Dim objfrm1 As New Form11

        If NewWinFlag > 0 Then
            objfrm = objfrm1
            retval2 = reportObj.ProfitDateWise_Main(objfrm, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i
            objfrm1.MSHFlexGrid1.Focus()
        Else
            Dim TmpObj As Object
            TmpObj = Nothing
            Form11Clear(TmpObj)

            Combo1.Visible = False
            Combo2.Visible = False

            ' The result replaces DispRecord contents in place, cell by cell, rather than
            ' assigning a new array.
            retval2 = reportObj.ProfitDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim StackItemsCount As Integer = retval2.Item("1")
        Dim dateTypes() As String = Split(DispRecord(StackItemsCount, 0), "|PMS|")

        SetBaseDate = DispRecord(StackItemsCount, dateTypes(1))
        SetQueryDate = DispRecord(StackItemsCount, dateTypes(1) + 1)

        cdt1 = SetBaseDate : cdt2 = SetQueryDate

        JK_SettingDisplayBoard(Me)
    End Sub

    ''' <summary>
    ''' Group-wise profit report, using ProfitGroupWise_Main, built the same way as the other four.
    ''' </summary>
    Public Sub mnuanalysisprofitgroupwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitgroupwise.Click
        On Error Resume Next

        Dim temparray As Object
        Dim i As Object
        Dim j As Object
        Dim SetBaseDate, SetQueryDate As Date

        SetBaseDate = cdt1
        SetQueryDate = cdt2

        'Return All Group Wise report's result in DispRecord Array
        Dim reportObj As New PmsEssReportNet.ReportEssNet()
        Dim objfrm As New Form11
        Dim objfrm1 As New Form11

        If NewWinFlag > 0 Then
            objfrm = objfrm1
            retval2 = reportObj.ProfitGroupWise_Main(objfrm, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i
            ' Focus moves to the new window's grid, while the display setup below still runs on
            ' Me.
            objfrm1.MSHFlexGrid1.Focus()
        Else
            Dim TmpObj As Object
            TmpObj = Nothing
            Form11Clear(TmpObj)

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = reportObj.ProfitGroupWise_Main(Me, ADOStrcnn, UseReportDateUniv, SetBaseDate, SetQueryDate, DispStack, DispRecord, LoginOperator)
            temparray = retval2.Item("2")
            For i = LBound(temparray) To UBound(temparray)
                For j = LBound(temparray, 2) To UBound(temparray, 2)
                    DispRecord(i, j) = temparray(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim StackItemsCount As Integer = retval2.Item("1")
        Dim dateTypes() As String = Split(DispRecord(StackItemsCount, 0), "|PMS|")

        ' If the marker string has no second field, dateTypes(1) fails. That step and the next are
        ' then skipped, and cdt1/cdt2 receive the dates they held before the call.
        SetBaseDate = DispRecord(StackItemsCount, dateTypes(1))
        SetQueryDate = DispRecord(StackItemsCount, dateTypes(1) + 1)

        ' The stored range carries over to whichever profit report is opened next.
        cdt1 = SetBaseDate : cdt2 = SetQueryDate
        JK_SettingDisplayBoard(Me)

    End Sub
End Class
