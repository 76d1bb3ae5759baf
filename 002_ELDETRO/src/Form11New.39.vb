' Menu handlers that each run one order or purchase report from ReportEssNet and load its output
' into the form's shared display buffers. Every handler follows the same sequence: it reads the
' report period from pms, clears the form and hides both combo boxes, and runs its report only
' when a given row of the selection grid on SK_FrmCusparty holds 1 in column 1. The report's
' result collection supplies a two-dimensional array under key "2", which is copied into
' DispRecord, and a row count under key "1", which is stored in DispStack. The period is then read
' back from that row of DispRecord into pms, and only after that is the display board set up and
' the selection form closed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports PmsEssReportNet
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
#Region "Reports Connection Date: 18/09/2021"
#Region "MultiColumn"
    ''' <summary>
    ''' Row 1 of the selection grid gates the party/product order report. The report method is
    ''' called late-bound by name, so the name string must match a public method of ReportEssNet
    ''' exactly.
    ''' </summary>
    Public Sub OrderPartyProductToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderPartyProductToolStripMenuItem.Click
        ' Any runtime error, including a mistyped method name or an index out of range, moves on
        ' to the next line instead of stopping, so the later steps still run.
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        ' The handler starts from the period held in pms; the report call receives these values,
        ' and the handler writes the period back at the end.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        ' Clearing comes before the report call so the copied rows land on an emptied form.
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet

        ' Val turns the grid cell text into a number; an empty or non-numeric cell gives 0, so the
        ' report is skipped.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
            retval2 = CallByName(rep, "PartyProductByOrderIn_Main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            rsMast = retval2.Item("2")
            ' The copy goes element by element across both dimensions using the returned array's
            ' own bounds, so DispRecord must be at least that large in each dimension.
            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If
        ' Item "1" is used twice: as the stack depth and as the row index that carries the trailer
        ' data.
        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        ' Column 0 of that row holds fields joined by "|PMS|"; the second field is the column
        ' number where the two period dates sit.
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        ' Example: if rowCnt is 5 and DispRecord(5, 0) is "x|PMS|3", tbl(1) is "3", so cdt1 comes
        ' from DispRecord(5, 3). With Option Strict Off, "3" + 1 becomes 4, so cdt2 comes from
        ' DispRecord(5, 4).
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        ' Writing back to pms lets the next report start from the period this one used.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        ' When NewWinFlag is above zero, frmNew is the display target; otherwise this form is. The
        ' second argument is 0 in every handler here.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        ' The selection form is closed only after its grid has been read.
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Same sequence as the party/product handler, but gated by row 2 and calling the product
    ''' pending-order summary directly. The trailing "", "", 0 arguments are the same in every
    ''' direct call that takes them.
    ''' </summary>
    Public Sub OrderProductSummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderProductSummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
            retval2 = rep.ProductPendingOrderSummary_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rsMast = retval2.Item("2")
            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If

        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Row 3 gates the party pending-order summary; the rest of the sequence matches the handlers
    ''' above.
    ''' </summary>
    Public Sub OrderPartySummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderPartySummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1)) = 1 Then
            retval2 = rep.PartyPendingOrderSummary_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rsMast = retval2.Item("2")

            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If

        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Row 4 gates the product-wise order bill copy report.
    ''' </summary>
    Public Sub OrderBillCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrderBillCopyToolStripMenuItem.Click
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1)) = 1 Then
            retval2 = rep.RG_OrderInBillCopyProductWise_Fast(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            rsMast = retval2.Item("2")
            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If

        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Row 6 gates the order-versus-supply difference report. This call passes the pms-qualified
    ''' date flag, buffers and operator, together with the pms-qualified connection.
    ''' </summary>
    Public Sub OrderVsSaleDifferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderVsSaleDifferenceToolStripMenuItem.Click
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1)) = 1 Then
            retval2 = rep.MR_OrdDiffSupply_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            rsMast = retval2.Item("2")
            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If

        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Row 7 gates the sale order challan report, which also takes the three trailing arguments "",
    ''' "", 0.
    ''' </summary>
    Public Sub OrderVsSaleChallanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderVsSaleChallanToolStripMenuItem.Click
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(7, 1)) = 1 Then
            retval2 = rep.MR_SaleOrderChalan_Fast(Me, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            rsMast = retval2.Item("2")
            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If

        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Gated by row 1 of the grid, the same row as the party/product handler, this handler calls
    ''' MR_PurchaseOrder_Fast late-bound by name.
    ''' </summary>
    Public Sub CopyCompanyGroupWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyCompanyGroupWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim rsMast As Object
        Dim i, j As Object
        Dim frmNew As Object
        Dim cdt1, cdt2 As Date
        Dim rowCnt As Integer
        Dim tbl() As String, Header As String = String.Empty
        ' This repeats the error mode already set on the handler's first line.
        On Error Resume Next
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim rep As New ReportEssNet
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
            retval2 = CallByName(rep, "MR_PurchaseOrder_Fast", CallType.Method, Me, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            rsMast = retval2.Item("2")
            For i = LBound(rsMast, 1) To UBound(rsMast, 1)
                For j = LBound(rsMast, 2) To UBound(rsMast, 2)
                    DispRecord(i, j) = rsMast(i, j)
                Next j
            Next i
        End If

        ' As in each handler, these lines sit outside the If, so they run even when the grid row
        ' is not 1, reading whatever retval2 currently holds.
        DispStack = retval2.Item("1")
        rowCnt = retval2.Item("1")
        tbl = Split(DispRecord(rowCnt, 0), "|PMS|")
        ' cdt1 and cdt2 are Date, so these cells must hold values that convert to a date. A failed
        ' conversion is skipped under On Error Resume Next, leaving the period read from pms.
        cdt1 = DispRecord(rowCnt, tbl(1))
        cdt2 = DispRecord(rowCnt, tbl(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmNew, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

#End Region
#End Region
End Class
