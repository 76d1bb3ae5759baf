' Menu click handlers that each run one report routine from the PmsSmEssNet library and show its
' result in the grid of this form type. Every handler follows the same sequence. It picks the
' target form: a new Extra1New when NewWinFlag is positive, otherwise the current form after
' clearing it and hiding both combo boxes. It calls the report routine with the date range in cdt1
' and cdt2, copies the returned two-dimensional array into DispRecord and takes the new DispStack
' position from the result. It then reads the date range back from that DispRecord row's header
' cell, stores it in cdt1 and cdt2, and passes the target form to JK_SettingDisplayBoard.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization
Imports System.text
Imports System.Data.OleDb
Imports System.Math
Imports System.Type
#End Region

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the product challan report; the other handlers repeat this body with a different report
    ''' routine, so the notes here apply to them too.
    ''' </summary>
    Public Sub mnurptallsalesmanchallanformat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformat.Click
        ' Under On Error Resume Next a failing step, such as a header with too few "|PMS|" parts
        ' or a cell that is not a date, is passed over and the handler continues with whatever
        ' values were left.
        On Error Resume Next
        Dim i, Dummycv, DummyCnt As Object
        ' Local copies of the shared range are passed in, so each report starts from the range the
        ' previous report left in cdt1 and cdt2.
        Dim dt1 As Date = cdt1, dt2 As Date = cdt2
        Dim s As New PmsSmEssNet.PmsSmEssNet
        ' VB creates a separate Extra1New for each name declared As New; Obj1 is then pointed at
        ' Obj2's instance, so both names refer to the same new window.
        Dim Obj1, Obj2 As New Extra1New
        Dim DummyVal() As String
        Dim dum As Integer
        If NewWinFlag > 0 Then
            Obj1 = Obj2
            ' The result is indexed by the keys "1" and "2": "2" holds the grid data and "1" the
            ' stack position.
            retval2 = s.ProductChallan_MAIN(Obj1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            ' Copies cell by cell within the returned array's own bounds, so only the cells it
            ' covers are overwritten and any other DispRecord cells keep their earlier values.
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            Obj2.MSHFlexGrid1.Focus()
        Else
            ' Only the current-form branch clears the form and hides both combo boxes before
            ' reloading it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = s.ProductChallan_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same key "1" value serves as the stack position and as the DispRecord row whose
        ' column 0 holds the header.
        DispStack = retval2("1")
        dum = retval2("1")
        ' The header is split on "|PMS|": part 1 is a column index and part 2 a row index. For
        ' parts "a", "5", "2" the start date comes from DispRecord(2, 5) and the end date from
        ' DispRecord(2, 6).
        DummyVal = Split(DispRecord(dum, 0), "|PMS|")
        dum = Val(DummyVal(2))
        dt1 = DispRecord(dum, DummyVal(1))
        ' Adding 1 to the text part converts it to a number, so "5" + 1 gives column 6, not "51".
        dt2 = DispRecord(dum, (DummyVal(1) + 1))
        ' Writing the dates back makes the range held in the report the starting range for the
        ' next handler that runs.
        cdt1 = dt1
        cdt2 = dt2
        ' IIf evaluates both arguments, but only the chosen form is configured: the new window
        ' when NewWinFlag is positive, otherwise this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence as the challan handler, running ProfitBillWiseSalesExe_Main instead.
    ''' </summary>
    Public Sub mnurptallsalesmanchallanformatsalesexe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformatsalesexe.Click
        On Error Resume Next
        Dim i, Dummycv, DummyCnt As Object
        Dim dt1 As Date = cdt1, dt2 As Date = cdt2
        Dim s As New PmsSmEssNet.PmsSmEssNet
        Dim Obj1, Obj2 As New Extra1New
        Dim DummyVal() As String
        Dim dum As Integer
        If NewWinFlag > 0 Then
            Obj1 = Obj2
            retval2 = s.ProfitBillWiseSalesExe_Main(Obj1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            Obj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = s.ProfitBillWiseSalesExe_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        dum = retval2("1")
        DummyVal = Split(DispRecord(dum, 0), "|PMS|")
        dum = Val(DummyVal(2))
        dt1 = DispRecord(dum, DummyVal(1))
        dt2 = DispRecord(dum, (DummyVal(1) + 1))
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence, running SK_SalesPersonAnalysisReport_Main.
    ''' </summary>
    Public Sub mnurptallsalesmanchallanformatsalespanalysis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformatsalespanalysis.Click
        On Error Resume Next
        Dim i, Dummycv, DummyCnt As Object
        Dim dt1 As Date = cdt1, dt2 As Date = cdt2
        Dim s As New PmsSmEssNet.PmsSmEssNet
        Dim Obj1, Obj2 As New Extra1New
        Dim DummyVal() As String
        Dim dum As Integer
        If NewWinFlag > 0 Then
            Obj1 = Obj2
            retval2 = s.SK_SalesPersonAnalysisReport_Main(Obj1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            Obj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = s.SK_SalesPersonAnalysisReport_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        dum = retval2("1")
        DummyVal = Split(DispRecord(dum, 0), "|PMS|")
        dum = Val(DummyVal(2))
        dt1 = DispRecord(dum, DummyVal(1))
        dt2 = DispRecord(dum, (DummyVal(1) + 1))
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj1, Me), 0)


    End Sub
    ''' <summary>
    ''' Same sequence, running Sk_HQRMBODetailReport_MAIN; it also sets an analytics report key on
    ''' the target form once the data is copied.
    ''' </summary>
    Public Sub mnurptallsalesmanMBO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanMBO.Click
        On Error Resume Next
        Dim i, Dummycv, DummyCnt As Object
        Dim dt1 As Date = cdt1, dt2 As Date = cdt2
        Dim s As New PmsSmEssNet.PmsSmEssNet
        Dim Obj1, Obj2 As New Extra1New
        Dim DummyVal() As String
        Dim dum As Integer
        If NewWinFlag > 0 Then
            Obj1 = Obj2
            retval2 = s.Sk_HQRMBODetailReport_MAIN(Obj1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            ' In this branch the key goes to the new window, not to this form.
            Obj1.SetAnalyticsReportKey("SalesMan_Contribution_HQtrWiseMBOReport")
            Obj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = s.Sk_HQRMBODetailReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            ' Here the current form receives the key, after its grid data is in place.
            SetAnalyticsReportKey("SalesMan_Contribution_HQtrWiseMBOReport")
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        dum = retval2("1")
        DummyVal = Split(DispRecord(dum, 0), "|PMS|")
        dum = Val(DummyVal(2))
        dt1 = DispRecord(dum, DummyVal(1))
        dt2 = DispRecord(dum, (DummyVal(1) + 1))
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence, running SK_PartyWiseQtyWiseSaleReport_MAIN.
    ''' </summary>
    Public Sub mnurptallsalesmanpartyqty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanpartyqty.Click
        On Error Resume Next
        Dim i, Dummycv, DummyCnt As Object
        Dim dt1 As Date = cdt1, dt2 As Date = cdt2
        Dim s As New PmsSmEssNet.PmsSmEssNet
        Dim Obj1, Obj2 As New Extra1New
        Dim DummyVal() As String
        Dim dum As Integer
        If NewWinFlag > 0 Then
            Obj1 = Obj2
            retval2 = s.SK_PartyWiseQtyWiseSaleReport_MAIN(Obj1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            Obj2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = s.SK_PartyWiseQtyWiseSaleReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For Dummycv = LBound(i, 1) To UBound(i, 1)
                For DummyCnt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(Dummycv, DummyCnt) = i(Dummycv, DummyCnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        dum = retval2("1")
        DummyVal = Split(DispRecord(dum, 0), "|PMS|")
        ' Val returns 0 for text without a leading number, so a row index part that is not numeric
        ' makes the dates come from row 0.
        dum = Val(DummyVal(2))
        dt1 = DispRecord(dum, DummyVal(1))
        dt2 = DispRecord(dum, (DummyVal(1) + 1))
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj1, Me), 0)
    End Sub
End Class
