' Five menu handlers on this form follow one pattern, and each calls a different report routine of
' PmsEssReportNet.ReportEssNet. Each handler reads the shared date range from pms and runs the
' report either into a fresh Form11 or into this form after clearing it. It then copies the
' returned record array cell by cell into pms.DispRecord and stores the returned stack value in
' pms.DispStack. Finally it reads a new date range back out of that record row and refreshes the
' display board. All state passes through pms: retval2 must be set by the report call before its
' "1" and "2" entries are read.
Option Strict Off
Option Explicit On
Partial Class Form11
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs Sk_BillwisePaymentdetail_040210_Main; the other four handlers repeat these steps with a
    ''' different report call.
    ''' </summary>
    Public Sub mnuanalysiscollectionpaymentdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysiscollectionpaymentdetail.Click
        ' A statement that throws is skipped and the next one runs, so later steps can work on
        ' values left in pms from an earlier report.
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        Dim tempRecordArr As Object
        Dim tempStrArr() As String
        Dim tempCtlLp As Integer
        ' The range is taken from pms before the report runs and is overwritten further down from
        ' the record row the report returns.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim objPmsEss As New PmsEssReportNet.ReportEssNet
        ' In the new-window branch pmsF11 is made to point at pmsF11b, so the report call and the
        ' focus call act on the same fresh form.
        Dim pmsF11 As New Form11
        Dim pmsF11b As New Form11

        Dim MSHFlexGrid1Row As Object, MSHFlexGrid1Col As Object
        ' A NewWinFlag above zero sends the report to a new Form11; zero or below clears and
        ' reuses this form.
        If NewWinFlag > 0 Then
            pmsF11 = pmsF11b
            ' The current DispStack and DispRecord go in with the connection string, the
            ' report-date setting, the range and the operator; the result is read by key, "2" for
            ' the record array and "1" for the stack value.
            pms.retval2 = objPmsEss.Sk_BillwisePaymentdetail_040210_Main(pmsF11, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            tempRecordArr = pms.retval2.Item("2")
            ' The copy uses the returned array's own bounds, so DispRecord must already span those
            ' indexes; e.g. a returned 0..9 by 0..7 array writes 80 cells and leaves any
            ' DispRecord cell outside that block unchanged.
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            ' Focus goes to the grid of the new form, not this one.
            pmsF11b.MSHFlexGrid1.Focus()
        Else
            ' Clearing before the report call keeps rows from the previous report off this form;
            ' the two combo boxes are hidden for this report view.
            pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = objPmsEss.Sk_BillwisePaymentdetail_040210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            MSHFlexGrid1.Focus()
        End If
        ' The same "1" value becomes the new stack position and the row index whose column 0 says
        ' where the dates are stored.
        pms.DispStack = pms.retval2.Item("1")
        tempCtlLp = pms.retval2.Item("1")

        ' Column 0 of that row is split on "|PMS|", and element 1 is a column number; e.g. with
        ' text|PMS|4 the start date comes from column 4 and the end date from column 5, because
        ' with Option Strict Off "4" + 1 evaluates to 5.
        tempStrArr = Split(pms.DispRecord(tempCtlLp, 0), "|PMS|")
        cdt1 = pms.DispRecord(tempCtlLp, tempStrArr(1))
        cdt2 = pms.DispRecord(tempCtlLp, tempStrArr(1) + 1)
        ' Writing the range back to pms means the next report handler starts from the dates this
        ' report returned.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        ' The display board is refreshed on this form in both branches.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence as the payment-detail handler, with StatewiseCollection as the report call.
    ''' </summary>
    Public Sub mnuanalysiscollstatedetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysiscollstatedetail.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        Dim tempRecordArr As Object
        Dim tempStrArr() As String
        Dim tempCtlLp As Integer
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim objPmsEss As New PmsEssReportNet.ReportEssNet
        Dim pmsF11 As New Form11
        Dim pmsF11b As New Form11

        Dim MSHFlexGrid1Row As Object, MSHFlexGrid1Col As Object
        ' A positive NewWinFlag builds the report on a new form; this form's grid and combos are
        ' left as they are.
        If NewWinFlag > 0 Then
            pmsF11 = pmsF11b
            pms.retval2 = objPmsEss.StatewiseCollection(pmsF11, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            pmsF11b.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' This form is passed directly, so the report writes into the grid cleared just above.
            pms.retval2 = objPmsEss.StatewiseCollection(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            MSHFlexGrid1.Focus()
        End If
        ' The stack value must be read after the copy loop, because the row index it gives points
        ' into the freshly copied DispRecord.
        pms.DispStack = pms.retval2.Item("1")
        tempCtlLp = pms.retval2.Item("1")

        tempStrArr = Split(pms.DispRecord(tempCtlLp, 0), "|PMS|")
        cdt1 = pms.DispRecord(tempCtlLp, tempStrArr(1))
        ' The end date always sits in the column right after the start date named by the marker.
        cdt2 = pms.DispRecord(tempCtlLp, tempStrArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence, calling SK_PurchSaleReportGrpProduct_Main for both window modes.
    ''' </summary>
    Public Sub mnuanalysisgroupbysalepur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisgroupbysalepur.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        Dim tempRecordArr As Object
        Dim tempStrArr() As String
        Dim tempCtlLp As Integer
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim objPmsEss As New PmsEssReportNet.ReportEssNet
        Dim pmsF11 As New Form11
        Dim pmsF11b As New Form11

        Dim MSHFlexGrid1Row As Object, MSHFlexGrid1Col As Object
        If NewWinFlag > 0 Then
            pmsF11 = pmsF11b
            ' The report routine receives the new form and the current DispRecord, and its
            ' returned array is then copied over DispRecord.
            pms.retval2 = objPmsEss.SK_PurchSaleReportGrpProduct_Main(pmsF11, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            pmsF11b.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = objPmsEss.SK_PurchSaleReportGrpProduct_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' The copy covers only the cells of the returned array, so any larger DispRecord keeps
            ' its earlier cells outside that block.
            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        tempCtlLp = pms.retval2.Item("1")

        tempStrArr = Split(pms.DispRecord(tempCtlLp, 0), "|PMS|")
        ' If column 0 of the row holds no "|PMS|", element 1 does not exist; the error is skipped
        ' and pms.cdt1 and cdt2 are set from whatever values cdt1 and cdt2 hold at that point.
        cdt1 = pms.DispRecord(tempCtlLp, tempStrArr(1))
        cdt2 = pms.DispRecord(tempCtlLp, tempStrArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence, calling IncomeReportDistrict_MAIN.
    ''' </summary>
    Public Sub mnuanalysishead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysishead.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        Dim tempRecordArr As Object
        Dim tempStrArr() As String
        Dim tempCtlLp As Integer
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim objPmsEss As New PmsEssReportNet.ReportEssNet
        Dim pmsF11 As New Form11
        Dim pmsF11b As New Form11

        Dim MSHFlexGrid1Row As Object, MSHFlexGrid1Col As Object
        ' The new-window branch skips Form11Clear, so this form keeps its current grid while the
        ' fresh form gets the report.
        If NewWinFlag > 0 Then
            pmsF11 = pmsF11b
            pms.retval2 = objPmsEss.IncomeReportDistrict_MAIN(pmsF11, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            pmsF11b.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = objPmsEss.IncomeReportDistrict_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            MSHFlexGrid1.Focus()
        End If
        ' Both DispStack and the row index come from the same returned "1" entry.
        pms.DispStack = pms.retval2.Item("1")
        tempCtlLp = pms.retval2.Item("1")

        tempStrArr = Split(pms.DispRecord(tempCtlLp, 0), "|PMS|")
        cdt1 = pms.DispRecord(tempCtlLp, tempStrArr(1))
        cdt2 = pms.DispRecord(tempCtlLp, tempStrArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        ' Refresh with argument 0 on this form, after the shared range has been updated.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence, calling IncomeReportAllHeadQtr_main.
    ''' </summary>
    Public Sub mnuanalysisheadall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisheadall.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        Dim tempRecordArr As Object
        Dim tempStrArr() As String
        Dim tempCtlLp As Integer
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim objPmsEss As New PmsEssReportNet.ReportEssNet
        Dim pmsF11 As New Form11
        Dim pmsF11b As New Form11

        Dim MSHFlexGrid1Row As Object, MSHFlexGrid1Col As Object
        If NewWinFlag > 0 Then
            pmsF11 = pmsF11b
            ' The fresh form is passed as the target, with the same fixed trailing arguments "",
            ' "" and 0 as in every other handler.
            pms.retval2 = objPmsEss.IncomeReportAllHeadQtr_main(pmsF11, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            pmsF11b.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = objPmsEss.IncomeReportAllHeadQtr_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' The copy again fills DispRecord from the returned array's bounds, so the row index
            ' read next must fall inside them for the dates to be found.
            tempRecordArr = pms.retval2.Item("2")
            For MSHFlexGrid1Row = LBound(tempRecordArr, 1) To UBound(tempRecordArr, 1)
                For MSHFlexGrid1Col = LBound(tempRecordArr, 2) To UBound(tempRecordArr, 2)
                    pms.DispRecord(MSHFlexGrid1Row, MSHFlexGrid1Col) = tempRecordArr(MSHFlexGrid1Row, MSHFlexGrid1Col)
                Next MSHFlexGrid1Col
            Next MSHFlexGrid1Row

            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        tempCtlLp = pms.retval2.Item("1")

        tempStrArr = Split(pms.DispRecord(tempCtlLp, 0), "|PMS|")
        ' The marker column is the start date and the next column is the end date; both go into
        ' pms for the next report.
        cdt1 = pms.DispRecord(tempCtlLp, tempStrArr(1))
        cdt2 = pms.DispRecord(tempCtlLp, tempStrArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
