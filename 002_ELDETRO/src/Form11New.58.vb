' Runs five commodity report menu commands for the date range held in cdt1 and cdt2 and shows the
' result through the shared display board. Each handler checks a flag in column 1 of the
' SK_FrmCusparty grid. It then calls a report routine from PmsEssacNet or PmsEssReportNet and
' gives it the target form, connection, dates, DispStack and DispRecord. The keyed result's item
' "2" is a two-dimensional array that is copied into DispRecord, and item "1" becomes the current
' DispStack position. The dates stored in that DispRecord row are written back to cdt1 and cdt2
' before JK_SettingDisplayBoard runs and SK_FrmCusparty is closed.
Imports ADODB
Imports System.Data.SqlClient
Imports PmsEssReportNet.ReportEssNet.ComboItem
Imports PmsEssacNet.PmsEssac4.ComboItem
Imports Microsoft.Office.Interop
Imports System.Net.Http

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
#Region "Report Menu Interface"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Commodity bill-wise report, gated on row 5 of the selection grid. When NewWinFlag is
    ''' positive it targets a separately created Form11New instead of this form.
    ''' </summary>
    Public Sub CommodityBillWiseToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CommodityBillWiseToolStripMenuItem.Click
        ' Any statement that raises an error is skipped and execution moves to the next one. A
        ' failed report call therefore leaves retval2 holding whatever it held before, and the
        ' closing steps still run.
        On Error Resume Next
        Form11Clear()
        Dim k As Object
        Dim j As Object
        Dim i As Object
        Dim vdt2 As Date
        Dim vdt1 As Date
        Dim obj As New Form11New
        Dim objF As New Form11New
        Dim ObjEssac As New PmsEssacNet.PmsEssac4
        Dim objEAC As New PmsEssacNet.PmsEssac4
        Dim vForm As New Form11New
        Dim RetArr() As String
        Dim vindex As Integer
        ' Only a value of 1 runs the report. For any other value the steps after this block still
        ' run against the existing retval2 and DispRecord.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            vdt1 = cdt1
            vdt2 = cdt2
            If NewWinFlag > 0 Then
                ' obj now refers to objF, so the instance passed to the report is the same one
                ' later handed to JK_SettingDisplayBoard.
                obj = objF
                retval2 = ObjEssac.RG_Form24CommodityWiseReport(obj, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                k = retval2.Item("2")
                ' The bounds come from k itself, so the copy follows whatever shape the report
                ' returned. A cell outside DispRecord's bounds raises an error that is skipped, so
                ' that cell is not copied.
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                objF.MSHFlexGrid1.Focus()
            Else
                ' The form is cleared again and the two combos hidden because this form's own
                ' controls are about to be reused for the report.
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = ObjEssac.RG_Form24CommodityWiseReport(Me, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        ' DispStack and vindex both take item "1", so the row read below is the one at the stack
        ' position the report returned.
        DispStack = retval2.Item("1")
        vindex = (retval2.Item("1"))
        ' Field 0 of that row holds "|PMS|"-separated values, and the second field is a column
        ' number. For example, "x|PMS|3" gives RetArr(1) = "3", so vdt1 comes from column 3 and
        ' vdt2 from column 4, because "3" + 1 is added as a number.
        RetArr = Split(DispRecord(vindex, 0), "|PMS|")
        vdt1 = DispRecord(vindex, RetArr(1))
        vdt2 = DispRecord(vindex, RetArr(1) + 1)
        ' Storing the row's dates back into cdt1 and cdt2 makes the next report started from these
        ' menus use the same range.
        cdt1 = vdt1
        cdt2 = vdt2
        ' IIf evaluates both arguments and picks the new-window form when NewWinFlag is positive,
        ' otherwise this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        ' The selection form is closed only after its grid flag has been read.
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Commodity-wise sale report, gated on row 5. It follows the bill-wise flow but calls
    ''' RG_CommodityWiseSale_Main from ReportEssNet, which takes no trailing string and numeric
    ''' arguments.
    ''' </summary>
    Public Sub CommodityWiseSaleToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CommodityWiseSaleToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim k As Object
        Dim j As Object
        Dim i As Object
        Dim vdt2 As Date
        Dim vdt1 As Date
        Dim obj As New Form11New
        Dim objF As New Form11New
        Dim objEss As New PmsEssReportNet.ReportEssNet
        Dim objEAC As New PmsEssacNet.PmsEssac4
        Dim vForm As New Form11New
        Dim RetArr() As String
        Dim vindex As Integer
        ' The same row as the bill-wise and sale-register items is tested, so a 1 in row 5 enables
        ' all three.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            vdt1 = cdt1
            vdt2 = cdt2
            If (NewWinFlag > 0) Then
                obj = objF
                retval2 = objEss.RG_CommodityWiseSale_Main(obj, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                objF.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = objEss.RG_CommodityWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        ' The stack position and row dates are resolved as in the bill-wise handler.
        DispStack = retval2.Item("1")
        vindex = (retval2.Item("1"))
        RetArr = Split(DispRecord(vindex, 0), "|PMS|")
        vdt1 = DispRecord(vindex, RetArr(1))
        vdt2 = DispRecord(vindex, RetArr(1) + 1)
        cdt1 = vdt1
        cdt2 = vdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Commodity-wise purchase report, gated on row 6. It calls RG_CommodityWisePurchase_Main with
    ''' two empty strings and 0 as trailing arguments.
    ''' </summary>
    Public Sub CommodityWisePurchageToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CommodityWisePurchageToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim k As Object
        Dim j As Object
        Dim i As Object
        Dim vdt2 As Date
        Dim vdt1 As Date
        Dim obj As New Form11New
        Dim objF As New Form11New
        Dim objEss As New PmsEssReportNet.ReportEssNet
        Dim objEAC As New PmsEssacNet.PmsEssac4
        Dim vForm As New Form11New
        Dim RetArr() As String
        Dim vindex As Integer
        ' Row 6 is checked here, unlike the sale handlers, which check row 5.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1)) = 1 Then
            vdt1 = cdt1
            vdt2 = cdt2
            If NewWinFlag > 0 Then
                obj = objF
                retval2 = objEss.RG_CommodityWisePurchase_Main(obj, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                objF.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = objEss.RG_CommodityWisePurchase_Main(Me, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        ' The row dates are read from the DispRecord row at the returned stack position, as in the
        ' other handlers.
        DispStack = retval2.Item("1")
        vindex = (retval2.Item("1"))
        RetArr = Split(DispRecord(vindex, 0), "|PMS|")
        vdt1 = DispRecord(vindex, RetArr(1))
        vdt2 = DispRecord(vindex, RetArr(1) + 1)
        cdt1 = vdt1
        cdt2 = vdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Sale register menu item. Its flag row and report call match the commodity-wise sale handler,
    ''' so both items produce the same report.
    ''' </summary>
    Public Sub CommodityWiseSaleRegisterToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CommodityWiseSaleRegisterToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim k As Object
        Dim j As Object
        Dim i As Object
        Dim vdt2 As Date
        Dim vdt1 As Date
        Dim obj As New Form11New
        Dim objF As New Form11New
        Dim objEss As New PmsEssReportNet.ReportEssNet
        Dim objEAC As New PmsEssacNet.PmsEssac4
        Dim vForm As New Form11New
        Dim RetArr() As String
        Dim vindex As Integer
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            vdt1 = cdt1
            vdt2 = cdt2
            If NewWinFlag > 0 Then
                obj = objF
                ' RG_CommodityWiseSale_Main is called here as well, not a separate register
                ' routine.
                retval2 = objEss.RG_CommodityWiseSale_Main(obj, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                objF.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = objEss.RG_CommodityWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator)
                k = retval2.Item("2")
                For j = LBound(k, 1) To UBound(k, 1)
                    For i = LBound(k, 2) To UBound(k, 2)
                        DispRecord(j, i) = k(j, i)
                    Next i
                Next j
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        ' The date columns are located through the "|PMS|" index field as in the other handlers.
        DispStack = retval2.Item("1")
        vindex = (retval2.Item("1"))
        RetArr = Split(DispRecord(vindex, 0), "|PMS|")
        vdt1 = DispRecord(vindex, RetArr(1))
        vdt2 = DispRecord(vindex, RetArr(1) + 1)
        cdt1 = vdt1
        cdt2 = vdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Supplier-wise commodity register, gated on row 8. It has no new-window branch and always
    ''' runs the report against this form through PmsEssac4.
    ''' </summary>
    Public Sub CommodityRegisterSupplierToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CommodityRegisterSupplierToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim k As Object
        Dim j As Object
        Dim i As Object
        Dim vdt2 As Date
        Dim vdt1 As Date
        Dim obj As New Form11New
        Dim objF As New Form11New
        Dim objEss As New PmsEssReportNet.ReportEssNet
        Dim objEAC As New PmsEssacNet.PmsEssac4
        Dim vForm As New Form11New
        Dim RetArr() As String
        Dim vindex As Integer
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1)) = 1 Then
            ' The form is cleared a second time before the combos are hidden and the grid is
            ' refilled.
            Form11Clear()
            vdt1 = cdt1
            vdt2 = cdt2
            Combo1.Visible = False
            Combo2.Visible = False
            ' The trailing arguments are two empty strings and 0, the same shape as the bill-wise
            ' and purchase calls.
            retval2 = objEAC.RG_SupplierWiseCommodityRegister_Main(Me, ADOStrcnn, UseReportDateUniv, vdt1, vdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For j = LBound(k, 1) To UBound(k, 1)
                For i = LBound(k, 2) To UBound(k, 2)
                    DispRecord(j, i) = k(j, i)
                Next i
            Next j
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        vindex = (retval2.Item("1"))
        RetArr = Split(DispRecord(vindex, 0), "|PMS|")
        vdt1 = DispRecord(vindex, RetArr(1))
        vdt2 = DispRecord(vindex, RetArr(1) + 1)
        cdt1 = vdt1
        cdt2 = vdt2
        ' No branch assigns obj in this handler, so when NewWinFlag is positive the board receives
        ' the Form11New created at declaration rather than the form that holds the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        ' The selection form is closed last, after the date range has been carried into cdt1 and
        ' cdt2.
        SK_FrmCusparty.Close()
    End Sub
#End Region

End Class
