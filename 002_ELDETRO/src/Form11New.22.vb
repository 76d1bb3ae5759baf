' Menu Click handlers that run reports from the two imported report libraries and show the results
' in the shared display buffer and flex grid. When NewWinFlag is above zero, a fresh Form11New
' receives the report. Otherwise the current form is cleared, its two combos are hidden, and the
' report is drawn on the form itself. The library returns a collection whose "2" entry is a
' two-dimensional array copied into DispRecord, and whose "1" entry becomes DispStack and the row
' index of the report's header. That header row names the column that holds the report's start and
' end dates, which are written back to cdt1 and cdt2 so the shared date range follows the report
' just shown.
Imports PmsEssReportNet.ReportEssNet
Imports PmsEssReport2Net.ReportEssReport2Net
Imports Microsoft.Office.Interop
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

#Region "Orisinal Purchase Prints._____________________________________________________________________________"


    Public Sub mnulistlog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulistlog.Click
        ' Errors are skipped, not raised, so a missing collection key, a bad split or a non-date
        ' cell leaves the handler running with earlier values rather than stopping it.
        On Error Resume Next
        Dim RetArr As Object
        Dim I, J As Object
        Dim ReportName As String
        Dim EndDatetemp2, StartDateTemp2 As Date
        ' The temporaries are seeded with the current range, so if the date read further down
        ' fails, cdt1 and cdt2 are simply written back with their old values.
        StartDateTemp2 = cdt1
        EndDatetemp2 = cdt2
        Dim ObjRepEss As New PmsEssReportNet.ReportEssNet
        Dim XForm As New Form11New
        Dim Y As New Form11New
        Dim RtmpStr() As String
        Dim n As Integer
        If NewWinFlag > 0 Then
            ' XForm is pointed at Y, so the report call, the grid focus and the final display call
            ' all work on the same new form.
            XForm = Y
            ' The report draws on the form it is given and uses the connection string, the date
            ' range and the current DispStack and DispRecord; its result is read only by the keys
            ' "1" and "2".
            retval2 = ObjRepEss.UserlogrecordRectype_Main(XForm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            RetArr = retval2("2")
            ' The copy runs over the returned array's own bounds in both dimensions, so DispRecord
            ' has to be at least that large; any write past its bounds is silently skipped.
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            Y.MSHFlexGrid1.Focus()
        Else
            ' The form is cleared and the combos hidden before the report is drawn here, so
            ' nothing from the previous report remains visible.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjRepEss.UserlogrecordRectype_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        ' Key "1" serves twice: as the new display stack value and, converted to an integer, as
        ' the DispRecord row that holds the report header.
        DispStack = retval2("1")
        n = CInt(retval2("1"))
        ' The header's first cell is a "|PMS|"-separated string whose second field is a column
        ' number. For example, with n = 3 and DispRecord(3, 0) = "a|PMS|5|PMS|b", RtmpStr(1) is
        ' "5", so the start date comes from DispRecord(3, 5) and the end date from DispRecord(3,
        ' 6), since "5" + 1 converts to 6.
        RtmpStr = Split(DispRecord(n, 0), "|PMS|", , vbBinaryCompare)
        StartDateTemp2 = CDate(DispRecord(n, RtmpStr(1)))
        EndDatetemp2 = CDate(DispRecord(n, RtmpStr(1) + 1))

        cdt1 = StartDateTemp2
        cdt2 = EndDatetemp2


        ' IIf evaluates both branches but returns XForm only when a new window was used, so the
        ' display board is set up on whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, XForm, Me), 0)

    End Sub

    Public Sub mnulistrack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulistrack.Click
        On Error Resume Next
        Dim RetArr As Object
        Dim I, J As Object
        Dim ReportName As String
        Dim EndDatetemp2, StartDateTemp2 As Date
        StartDateTemp2 = cdt1
        EndDatetemp2 = cdt2
        Dim ObjRepEss As New PmsEssReportNet.ReportEssNet
        Dim XForm As New Form11New
        Dim Y As New Form11New
        Dim RtmpStr() As String
        Dim n As Integer
        If NewWinFlag > 0 Then
            XForm = Y
            ' The rack product list receives the temporaries, which still hold cdt1 and cdt2 at
            ' this point, so its date range is the same as the other handlers'.
            retval2 = ObjRepEss.Sk_RackProductList(XForm, ADOStrcnn, UseReportDateUniv, StartDateTemp2, EndDatetemp2, DispStack, DispRecord, LoginOperator, "", "")

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            Y.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjRepEss.Sk_RackProductList(Me, ADOStrcnn, UseReportDateUniv, StartDateTemp2, EndDatetemp2, DispStack, DispRecord, LoginOperator, "", "")

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2("1")
        n = CInt(retval2("1"))
        RtmpStr = Split(DispRecord(n, 0), "|PMS|", , vbBinaryCompare)
        StartDateTemp2 = CDate(DispRecord(n, RtmpStr(1)))
        EndDatetemp2 = CDate(DispRecord(n, RtmpStr(1) + 1))

        cdt1 = StartDateTemp2
        cdt2 = EndDatetemp2


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, XForm, Me), 0)

    End Sub
    ''' <summary>
    ''' This handler only resets the form and hides the combos. It has no Handles clause, so it runs
    ''' only when it is called directly.
    ''' </summary>
    Private Sub mnulistscheme_Click()
        On Error Resume Next
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub


    Public Sub mnuorderandchalan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuorderandchalan.Click
        On Error Resume Next
        Dim RetArr As Object
        Dim I, J As Object
        Dim ReportName As String
        Dim EndDatetemp2, StartDateTemp2 As Date
        StartDateTemp2 = cdt1
        EndDatetemp2 = cdt2
        Dim ObjRepEss As New PmsEssReportNet.ReportEssNet
        Dim XForm As New Form11New
        Dim Y As New Form11New
        Dim RtmpStr() As String
        Dim n As Integer
        If NewWinFlag > 0 Then
            XForm = Y
            ' The order-and-chalan report follows the same flow. Its last argument, 0, is passed
            ' exactly as the user-log report passes it.
            retval2 = ObjRepEss.MR_PurchaseOrderChalan(XForm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            Y.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjRepEss.MR_PurchaseOrderChalan(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2("1")
        n = CInt(retval2("1"))
        RtmpStr = Split(DispRecord(n, 0), "|PMS|", , vbBinaryCompare)
        StartDateTemp2 = CDate(DispRecord(n, RtmpStr(1)))
        EndDatetemp2 = CDate(DispRecord(n, RtmpStr(1) + 1))

        cdt1 = StartDateTemp2
        cdt2 = EndDatetemp2


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, XForm, Me), 0)

    End Sub


    Public Sub mnupartylistcollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupartylistcollection.Click
        On Error Resume Next
        Dim RetArr As Object
        Dim I, J As Object
        Dim ReportName As String
        Dim EndDatetemp2, StartDateTemp2 As Date
        StartDateTemp2 = cdt1
        EndDatetemp2 = cdt2
        Dim ObjRepEss As New PmsEssReportNet.ReportEssNet
        Dim XForm As New Form11New
        Dim Y As New Form11New
        Dim RtmpStr() As String
        Dim n As Integer
        If NewWinFlag > 0 Then
            XForm = Y
            ' The party list report is called with the same arguments and result layout as the
            ' handlers above, so the copy loop and the date read-back below work unchanged.
            retval2 = ObjRepEss.MR_PartyListAmt(XForm, ADOStrcnn, UseReportDateUniv, StartDateTemp2, EndDatetemp2, DispStack, DispRecord, LoginOperator, "", "", 0)

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            Y.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjRepEss.MR_PartyListAmt(Me, ADOStrcnn, UseReportDateUniv, StartDateTemp2, EndDatetemp2, DispStack, DispRecord, LoginOperator, "", "", 0)

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2("1")
        n = CInt(retval2("1"))
        RtmpStr = Split(DispRecord(n, 0), "|PMS|", , vbBinaryCompare)
        StartDateTemp2 = CDate(DispRecord(n, RtmpStr(1)))
        EndDatetemp2 = CDate(DispRecord(n, RtmpStr(1) + 1))

        cdt1 = StartDateTemp2
        cdt2 = EndDatetemp2


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, XForm, Me), 0)

    End Sub

#End Region


    Public Sub mnupurrptall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurrptall.Click
        On Error Resume Next
        Dim RetArr As Object
        Dim I, J As Object
        Dim ReportName As String
        Dim EndDatetemp2, StartDateTemp2 As Date
        StartDateTemp2 = cdt1
        EndDatetemp2 = cdt2
        ' This handler uses the second report library, whose purchase report returns the same
        ' "1"/"2" collection layout.
        Dim ObjRepEss As New PmsEssReport2Net.ReportEssReport2Net
        Dim XForm As New Form11New
        Dim Y As New Form11New
        Dim RtmpStr() As String
        Dim n As Integer
        If NewWinFlag > 0 Then
            XForm = Y
            ' If the parameter is ByRef, the parentheses around DispRecord pass a copy, so the
            ' report cannot replace the array itself; its rows reach DispRecord only through the
            ' copy loop below.
            retval2 = ObjRepEss.PurchaseReportAll_Main(XForm, ADOStrcnn, UseReportDateUniv, StartDateTemp2, EndDatetemp2, DispStack, (DispRecord), LoginOperator, "", "")

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            ' The new form is tagged with the key "Inventory_Purchase_All" through the analytics
            ' host interface, after its grid data has been filled.
            XForm.SetAnalyticsReportKey("Inventory_Purchase_All")
            Y.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjRepEss.PurchaseReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, StartDateTemp2, EndDatetemp2, DispStack, (DispRecord), LoginOperator, "", "")

            RetArr = retval2("2")
            For I = LBound(RetArr, 1) To UBound(RetArr, 1)
                For J = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(I, J) = RetArr(I, J)
                Next
            Next
            ' The same key is set on this form when the report is shown in place.
            SetAnalyticsReportKey("Inventory_Purchase_All")
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2("1")
        n = CInt(retval2("1"))
        ' The date read-back here depends on the purchase report writing the same "|PMS|" header
        ' format as the other reports; otherwise cdt1 and cdt2 keep their previous values.
        RtmpStr = Split(DispRecord(n, 0), "|PMS|", , vbBinaryCompare)
        StartDateTemp2 = CDate(DispRecord(n, RtmpStr(1)))
        EndDatetemp2 = CDate(DispRecord(n, RtmpStr(1) + 1))

        cdt1 = StartDateTemp2
        cdt2 = EndDatetemp2


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, XForm, Me), 0)

    End Sub

End Class
