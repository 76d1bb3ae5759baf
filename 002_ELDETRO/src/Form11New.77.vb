' Four report menu handlers refresh the shared display table from an advance-payment report and
' then redraw the display board. Each handler takes the current date range from pms. When its flag
' cell in SK_FrmCusparty's grid holds 1, it asks ReportEssNet for fresh rows and copies them into
' pms.DispRecord. It then takes the stack key from pms.retval2, follows that row to a second row,
' reads the new date pair from two adjacent columns and stores the pair back in pms. Finally it
' closes SK_FrmCusparty and redraws through JK_SettingDisplayBoard.
Imports System.Diagnostics.Process
Imports pmsclosing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ServiceProcess
Imports System.Drawing
Imports pmscommon
Imports PmsEssReportNet
Imports PmsEngToHinConverterNet
Imports System
Imports DatenrV2
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports ELDETRO.Sk_ModSplitgrid
Imports System.Data.SqlClient

Partial Class Form11New
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    Public Sub AllToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem6.Click
        ' With On Error Resume Next, a failing step such as a missing key in retval2 or an
        ' out-of-range index is skipped, and the handler carries on with whatever values the
        ' variables already hold.
        On Error Resume Next
        Dim i, K, frm As Object
        Dim cdt1, cdt2 As Date
        Dim tmpnewsradate As String = String.Empty
        Dim tmpnewsubrano As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjReportVb As Object
        ObjReportVb = New PmsEssReportNet.ReportEssNet
        Dim ardate As String()
        Dim retkey As Integer
        ' The report runs only when row 5, column 1 of the party grid reads 1; the other three
        ' handlers check row 4 instead.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            ' This handler passes arptname 3 to MR_Advancepayment_Main, while the other handlers
            ' call MR_Advpayment_Main.
            pms.retval2 = ObjReportVb.MR_Advancepayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=3)
            Dim DisplayRecord As Object
            DisplayRecord = pms.retval2("2")
            ' The copy uses the returned array's bounds, so pms.DispRecord keeps its own size, and
            ' cells outside the returned range keep their old contents.
            For i = LBound(DisplayRecord, 1) To UBound(DisplayRecord, 1) ' rows name
                For K = LBound(DisplayRecord, 2) To UBound(DisplayRecord, 2)
                    pms.DispRecord(i, K) = DisplayRecord(i, K)
                Next K
            Next i
        End If

        ' This runs even when the report was skipped, and then it reads whatever pms.retval2 held
        ' from an earlier call.
        pms.DispStack = pms.retval2("1") 'stack order
        retkey = pms.retval2("1") 'stack order
        ' Column 0 of the stacked row holds fields joined by "|PMS|": field 1 is the start-date
        ' column and field 2 is the row to read. For "a|PMS|3|PMS|7", retkey becomes 7, cdt1 comes
        ' from DispRecord(7, 3) and cdt2 from DispRecord(7, 4), because "3" + 1 converts to 4.
        ardate = Split(pms.DispRecord(retkey, 0), "|PMS|")
        retkey = Val(ardate(2))
        cdt1 = pms.DispRecord(retkey, ardate(1))
        cdt2 = pms.DispRecord(retkey, ardate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        ' IIf evaluates both branches before choosing; the board is redrawn for frm only when
        ' NewWinFlag is positive, otherwise for this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub


    Public Sub AdjustedToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustedToolStripMenuItem1.Click
        On Error Resume Next
        Dim i, K, frm As Object
        Dim cdt1, cdt2 As Date
        Dim tmpnewsradate As String = String.Empty
        Dim tmpnewsubrano As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjReportVb As Object
        ObjReportVb = New PmsEssReportNet.ReportEssNet
        Dim ardate As String()
        Dim retkey As Integer
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            ' This handler passes arptname 1; the UnAdjusted handler passes 2 and
            ' AllToolStripMenuItem7 passes 3, and all three check grid row 4.
            pms.retval2 = ObjReportVb.MR_Advpayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=1)
            Dim DisplayRecord As Object
            DisplayRecord = pms.retval2("2")
            For i = LBound(DisplayRecord, 1) To UBound(DisplayRecord, 1) ' rows name
                For K = LBound(DisplayRecord, 2) To UBound(DisplayRecord, 2)
                    pms.DispRecord(i, K) = DisplayRecord(i, K)
                Next K
            Next i
        End If

        pms.DispStack = pms.retval2("1") 'stack order
        retkey = pms.retval2("1") 'stack order
        ' The decoding is the same as in AllToolStripMenuItem6: the stacked row names the data row
        ' and the start column, and the end date sits one column to the right.
        ardate = Split(pms.DispRecord(retkey, 0), "|PMS|")
        retkey = Val(ardate(2))
        cdt1 = pms.DispRecord(retkey, ardate(1))
        cdt2 = pms.DispRecord(retkey, ardate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    Public Sub UnAdjustedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnAdjustedToolStripMenuItem.Click
        On Error Resume Next
        Dim i, K, frm As Object
        Dim cdt1, cdt2 As Date
        Dim tmpnewsradate As String = String.Empty
        Dim tmpnewsubrano As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjReportVb As Object
        ObjReportVb = New PmsEssReportNet.ReportEssNet
        Dim ardate As String()
        Dim retkey As Integer
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            ' Same report call as the Adjusted handler, but with arptname 2.
            pms.retval2 = ObjReportVb.MR_Advpayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=2)
            Dim DisplayRecord As Object
            DisplayRecord = pms.retval2("2")
            For i = LBound(DisplayRecord, 1) To UBound(DisplayRecord, 1) ' rows name
                For K = LBound(DisplayRecord, 2) To UBound(DisplayRecord, 2)
                    pms.DispRecord(i, K) = DisplayRecord(i, K)
                Next K
            Next i
        End If

        ' The stack key is taken from retval2 whether or not the report ran just now.
        pms.DispStack = pms.retval2("1") 'stack order
        retkey = pms.retval2("1") 'stack order
        ardate = Split(pms.DispRecord(retkey, 0), "|PMS|")
        retkey = Val(ardate(2))
        cdt1 = pms.DispRecord(retkey, ardate(1))
        cdt2 = pms.DispRecord(retkey, ardate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    Public Sub AllToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem7.Click
        On Error Resume Next
        Dim i, K, frm As Object
        Dim cdt1, cdt2 As Date
        Dim tmpnewsradate As String = String.Empty
        Dim tmpnewsubrano As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjReportVb As Object
        ObjReportVb = New PmsEssReportNet.ReportEssNet
        Dim ardate As String()
        Dim retkey As Integer
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            ' This handler passes arptname 3 to MR_Advpayment_Main, whereas AllToolStripMenuItem6
            ' passes the same value to MR_Advancepayment_Main.
            pms.retval2 = ObjReportVb.MR_Advpayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=3)
            Dim DisplayRecord As Object
            DisplayRecord = pms.retval2("2")
            For i = LBound(DisplayRecord, 1) To UBound(DisplayRecord, 1) ' rows name
                For K = LBound(DisplayRecord, 2) To UBound(DisplayRecord, 2)
                    pms.DispRecord(i, K) = DisplayRecord(i, K)
                Next K
            Next i
        End If

        pms.DispStack = pms.retval2("1") 'stack order
        retkey = pms.retval2("1") 'stack order
        ' If the split yields fewer than three fields, the failing index is skipped and retkey and
        ' the dates keep their earlier values.
        ardate = Split(pms.DispRecord(retkey, 0), "|PMS|")
        retkey = Val(ardate(2))
        cdt1 = pms.DispRecord(retkey, ardate(1))
        cdt2 = pms.DispRecord(retkey, ardate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The party form is closed only after its grid cell has been read above.
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)

    End Sub

End Class
