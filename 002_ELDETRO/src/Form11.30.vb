' Five menu handlers on this form each run one purchase or sales report through a report object
' and show the result in a grid. Each handler reads the shared report dates cdt1 and cdt2. It then
' either hands a fresh Form11 to the report call (when NewWinFlag is above zero) or clears and
' reuses this form. The report call returns a value whose "2" item is a two-dimensional record
' array, copied cell by cell into the shared DispRecord, and whose "1" item is the new DispStack
' index. That row of DispRecord names, after a "|PMS|" marker, the column holding the report's
' dates, which are written back to cdt1 and cdt2 before the display board is set up on this form.
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

#Region "Declaration"
#End Region

    ''' <summary>
    ''' Product-wise challan report; the other handlers below follow the same steps, differing only
    ''' in the report call and its arguments.
    ''' </summary>
    Public Sub mnurptpurchallanproductwise_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptpurchallanproductwise.Click
        ' Any failing step, such as a missing returned item or a short split result, is skipped,
        ' and the handler carries on with whatever values the variables already hold.
        On Error Resume Next
        Dim RecordArr As Object
        Dim i, j As Object
        Dim DtStDt As Date
        Dim DtEnDt As Date
        ' This report call receives local copies of the shared dates, so it works on the range
        ' last stored in cdt1 and cdt2.
        DtStDt = cdt1
        DtEnDt = cdt2
        Dim PurchaseObj As New PmsEssReportNet.ReportEssNet
        Dim frm11 As New Form11
        Dim k As New Form11
        ' A positive NewWinFlag sends the report to the new form k through frm11; zero or less
        ' sends it to this form.
        If NewWinFlag > 0 Then
            frm11 = k
            retval2 = PurchaseObj.K_Disp_ReportProductChallan_Main(frm11, ADOStrcnn, UseReportDateUniv, DtStDt, DtEnDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            RecordArr = retval2("2")
            ' The copy takes its bounds from RecordArr on both dimensions, so DispRecord must be
            ' at least that large in each; a record array with bounds 0 to 3 by 0 to 5 overwrites
            ' 24 cells and leaves the rest of DispRecord as it was.
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            ' Focus goes to the grid of the new window, not to this form's grid.
            k.MSHFlexGrid1.Focus()
        Else
            ' When this form is reused, it is cleared first and both combo boxes are hidden before
            ' the report fills it.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PurchaseObj.K_Disp_ReportProductChallan_Main(Me, ADOStrcnn, UseReportDateUniv, DtStDt, DtEnDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is both the new stack position kept in DispStack and the DispRecord row read
        ' below.
        DispStack = retval2("1")
        Dim indx As Integer = retval2("1")
        ' Cell 0 of that row carries a column number after the "|PMS|" marker; for a value such as
        ' "a|PMS|5", strarr(1) is "5".
        Dim strarr As String() = Split(DispRecord(indx, 0), "|PMS|")
        ' With strarr(1) = "5", the start date comes from column 5 and the end date from column 6;
        ' the string is converted to a number both for the index and for the addition.
        DtStDt = DispRecord(indx, strarr(1))
        DtEnDt = DispRecord(indx, strarr(1) + 1)
        ' Writing the dates back makes the next report handler start from this report's range.
        cdt1 = DtStDt
        cdt2 = DtEnDt
        ' The display board is set up for this form even when the report went to a new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Product-wise purchase report; unlike the challan handler, it passes cdt1 and cdt2 themselves
    ''' rather than the local copies, plus an extra False argument.
    ''' </summary>
    Public Sub mnurptpurprodall_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptpurprodall.Click
        On Error Resume Next
        Dim RecordArr As Object
        Dim i, j As Object
        Dim DtStDt As Date
        Dim DtEnDt As Date
        DtStDt = cdt1
        DtEnDt = cdt2
        Dim PurchaseObj As New PmsEssReportNet.ReportEssNet
        Dim frm11 As New Form11
        Dim k As New Form11
        If NewWinFlag > 0 Then
            frm11 = k
            ' This is the same new-window branch as above; only the report call differs.
            retval2 = PurchaseObj.ProductWisePurchaseReport_Main(frm11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            k.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PurchaseObj.ProductWisePurchaseReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim indx As Integer = retval2("1")
        Dim strarr As String() = Split(DispRecord(indx, 0), "|PMS|")
        DtStDt = DispRecord(indx, strarr(1))
        DtEnDt = DispRecord(indx, strarr(1) + 1)
        cdt1 = DtStDt
        cdt2 = DtEnDt
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Company-wise purchase transfer-in report, with the same argument pattern as the product-wise
    ''' handler above it.
    ''' </summary>
    Public Sub mnurptpurprodcomp_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptpurprodcomp.Click
        On Error Resume Next
        Dim RecordArr As Object
        Dim i, j As Object
        Dim DtStDt As Date
        Dim DtEnDt As Date
        DtStDt = cdt1
        DtEnDt = cdt2
        Dim PurchaseObj As New PmsEssReportNet.ReportEssNet
        Dim frm11 As New Form11
        Dim k As New Form11
        If NewWinFlag > 0 Then
            frm11 = k
            retval2 = PurchaseObj.SK_PurchTransferInReportCompWise_100909_Main(frm11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            k.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PurchaseObj.SK_PurchTransferInReportCompWise_100909_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim indx As Integer = retval2("1")
        Dim strarr As String() = Split(DispRecord(indx, 0), "|PMS|")
        DtStDt = DispRecord(indx, strarr(1))
        DtEnDt = DispRecord(indx, strarr(1) + 1)
        cdt1 = DtStDt
        cdt2 = DtEnDt
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Supplier and product by purchase report, passing the local date copies like the challan
    ''' handler.
    ''' </summary>
    Public Sub mnurptpurprodcompsuppprodpur_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptpurprodcompsuppprodpur.Click
        On Error Resume Next
        Dim RecordArr As Object
        Dim i, j As Object
        Dim DtStDt As Date
        Dim DtEnDt As Date
        DtStDt = cdt1
        DtEnDt = cdt2
        Dim PurchaseObj As New PmsEssReportNet.ReportEssNet
        Dim frm11 As New Form11
        Dim k As New Form11
        If NewWinFlag > 0 Then
            frm11 = k
            retval2 = PurchaseObj.SupplierProductByPurchase_Main(frm11, ADOStrcnn, UseReportDateUniv, DtStDt, DtEnDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            k.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PurchaseObj.SupplierProductByPurchase_Main(Me, ADOStrcnn, UseReportDateUniv, DtStDt, DtEnDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim indx As Integer = retval2("1")
        Dim strarr As String() = Split(DispRecord(indx, 0), "|PMS|")
        DtStDt = DispRecord(indx, strarr(1))
        DtEnDt = DispRecord(indx, strarr(1) + 1)
        cdt1 = DtStDt
        cdt2 = DtEnDt
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Bill-wise sale area report from a second report object; in the new-window branch it builds
    ''' its own Form11 in x11 rather than using k.
    ''' </summary>
    Public Sub mnurptsaleareabill_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptsaleareabill.Click
        On Error Resume Next
        Dim RecordArr As Object
        Dim i, j As Object
        Dim DtStDt As Date
        Dim DtEnDt As Date
        DtStDt = cdt1
        DtEnDt = cdt2
        Dim SaleAreaObj As New PmsEssReport2Net.ReportEssReport2Net
        Dim frm11 As New Form11
        Dim k As New Form11
        Dim x11 As Form11
        If NewWinFlag > 0 Then
            ' x11 is created only here, so it is both the form given to the report and the form
            ' focused below.
            x11 = New Form11
            frm11 = x11
            retval2 = SaleAreaObj.SaleReportBillArea_Main(frm11, ADOStrcnn, UseReportDateUniv, DtStDt, DtEnDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            x11.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' In the same-window branch, this form receives the sale report after being cleared.
            retval2 = SaleAreaObj.SaleReportBillArea_Main(Me, ADOStrcnn, UseReportDateUniv, DtStDt, DtEnDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            RecordArr = retval2("2")
            For i = LBound(RecordArr, 1) To UBound(RecordArr, 1)
                For j = LBound(RecordArr, 2) To UBound(RecordArr, 2)
                    DispRecord(i, j) = RecordArr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The date recovery matches the handlers above: the returned row names the date column,
        ' and its two adjacent cells become cdt1 and cdt2.
        DispStack = retval2("1")
        Dim indx As Integer = retval2("1")
        Dim strarr As String() = Split(DispRecord(indx, 0), "|PMS|")
        DtStDt = DispRecord(indx, strarr(1))
        DtEnDt = DispRecord(indx, strarr(1) + 1)
        cdt1 = DtStDt
        cdt2 = DtEnDt
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
