Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs StockTransferReport_MAIN and refreshes the shared date range from the result.
    ''' </summary>
    Public Sub mnurptgodownwisetransfer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisetransfer.Click
        ' With errors resumed, any failing step is skipped and the next one runs. If the row
        ' marker can't be split into three parts, dt1/dt2 keep the values loaded from cdt1/cdt2,
        ' so the shared range stays unchanged.
        On Error Resume Next

        Dim retarr, i, j As Object

        Dim dt1 As Date
        Dim dt2 As Date

        ' The report call receives the current shared range through dt1/dt2.
        dt1 = cdt1
        dt2 = cdt2

        Dim PmsSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim F As New Extra1
        Dim NF As New Extra1

        ' A positive NewWinFlag sends the report to NF, a new Extra1, and leaves this form's grid
        ' as it is. Otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            F = NF
            retval2 = PmsSmEss.StockTransferReport_MAIN(F, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            ' Copies cell by cell over retarr's own bounds in both dimensions. DispRecord must
            ' reach at least those bounds, because an out-of-range cell raises an error that is
            ' resumed past, and that cell is left uncopied.
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            NF.MSHFlexGrid1.Focus()
        Else
            ' The form is cleared and both combos hidden before the report call, so the report
            ' writes into an emptied form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsSmEss.StockTransferReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Item "1" serves both as the new DispStack and, as an Integer, as the DispRecord row
        ' whose column 0 holds the range marker.
        DispStack = retval2.Item("1")
        Dim retval22 As Integer = retval2.Item("1")
        Dim veryparts() As String = Split(DispRecord(retval22, 0), "|PMS|")

        ' For a marker "a|PMS|5|PMS|3", veryparts(1) is "5" and veryparts(2) is "3". The range is
        ' then read from row 3, dt1 from column 5 and dt2 from column 6, because with Option
        ' Strict Off "5" + 1 adds numerically.
        retval22 = Val(veryparts(2))
        dt1 = DispRecord(retval22, veryparts(1))
        dt2 = DispRecord(retval22, veryparts(1) + 1)

        ' Writing back lets the next handler on this form start from the range this report ended
        ' with.
        cdt1 = dt1
        cdt2 = dt2

        ' Runs last, after DispRecord, DispStack and cdt1/cdt2 have all been updated.
        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Follows the same sequence as mnurptgodownwisetransfer_Click, but the data comes from
    ''' NK_OrderinBillwise210713_Main.
    ''' </summary>
    Public Sub mnurptgodownwisetransferproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgodownwisetransferproduct.Click
        On Error Resume Next

        Dim retarr, i, j As Object

        Dim dt1 As Date
        Dim dt2 As Date

        dt1 = cdt1
        dt2 = cdt2

        Dim PmsSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim F As New Extra1
        Dim NF As New Extra1

        ' In the new-window branch, F and NF refer to the same new form, so the report and the
        ' focus call both target it.
        If NewWinFlag > 0 Then
            F = NF
            retval2 = PmsSmEss.NK_OrderinBillwise210713_Main(F, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            NF.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsSmEss.NK_OrderinBillwise210713_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            ' The array under item "2" replaces DispRecord's contents only within retarr's bounds;
            ' cells outside them keep older values.
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim retval22 As Integer = retval2.Item("1")
        ' Column 0 of the row named by item "1" must hold at least two "|PMS|" separators for the
        ' date read-back to succeed.
        Dim veryparts() As String = Split(DispRecord(retval22, 0), "|PMS|")

        retval22 = Val(veryparts(2))
        dt1 = DispRecord(retval22, veryparts(1))
        dt2 = DispRecord(retval22, veryparts(1) + 1)

        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Follows the same sequence, with the report produced by Sk_GroupProductDetailReport_main.
    ''' </summary>
    Public Sub mnurptgroupstock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptgroupstock.Click
        On Error Resume Next

        Dim retarr, i, j As Object

        Dim dt1 As Date
        Dim dt2 As Date

        dt1 = cdt1
        dt2 = cdt2

        Dim PmsSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim F As New Extra1
        Dim NF As New Extra1

        If NewWinFlag > 0 Then
            F = NF
            retval2 = PmsSmEss.Sk_GroupProductDetailReport_main(F, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            NF.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Passing Me makes this form the report's target, matching the cleared grid that is
            ' focused afterwards.
            retval2 = PmsSmEss.Sk_GroupProductDetailReport_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim retval22 As Integer = retval2.Item("1")
        ' The marker row comes from item "1", but the rows that hold the dates come from
        ' veryparts(2), so the two may differ.
        Dim veryparts() As String = Split(DispRecord(retval22, 0), "|PMS|")

        retval22 = Val(veryparts(2))
        dt1 = DispRecord(retval22, veryparts(1))
        dt2 = DispRecord(retval22, veryparts(1) + 1)

        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same sequence, with the report produced by NK_SALESMANLEDGER_MAIN.
    ''' </summary>
    Public Sub mnurptledgerSalesManWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptledgerSalesManWise.Click
        On Error Resume Next

        Dim retarr, i, j As Object

        Dim dt1 As Date
        Dim dt2 As Date

        dt1 = cdt1
        dt2 = cdt2

        Dim PmsSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim F As New Extra1
        Dim NF As New Extra1

        ' The same NewWinFlag test as in the other handlers decides between a new Extra1 and this
        ' one.
        If NewWinFlag > 0 Then
            F = NF
            retval2 = PmsSmEss.NK_SALESMANLEDGER_MAIN(F, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            NF.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsSmEss.NK_SALESMANLEDGER_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim retval22 As Integer = retval2.Item("1")
        Dim veryparts() As String = Split(DispRecord(retval22, 0), "|PMS|")

        retval22 = Val(veryparts(2))
        ' The dates sit in adjacent columns: the start at index veryparts(1), the end at the next
        ' one.
        dt1 = DispRecord(retval22, veryparts(1))
        dt2 = DispRecord(retval22, veryparts(1) + 1)

        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Follows the same sequence, with the report produced by
    ''' AS_BrandWiseMonthlyReport_201111_Main.
    ''' </summary>
    Public Sub mnurptlevelBrandMonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlevelBrandMonthly.Click
        On Error Resume Next

        Dim retarr, i, j As Object

        Dim dt1 As Date
        Dim dt2 As Date

        dt1 = cdt1
        dt2 = cdt2

        Dim PmsSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim F As New Extra1
        Dim NF As New Extra1

        If NewWinFlag > 0 Then
            F = NF
            ' The empty strings and the trailing 0 are passed in the same positions by every
            ' handler in this form.
            retval2 = PmsSmEss.AS_BrandWiseMonthlyReport_201111_Main(F, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            NF.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsSmEss.AS_BrandWiseMonthlyReport_201111_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2.Item("2")
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim retval22 As Integer = retval2.Item("1")
        Dim veryparts() As String = Split(DispRecord(retval22, 0), "|PMS|")

        ' Val reads the leading number of the third marker part, so a non-numeric part yields row
        ' 0.
        retval22 = Val(veryparts(2))
        dt1 = DispRecord(retval22, veryparts(1))
        dt2 = DispRecord(retval22, veryparts(1) + 1)

        ' Updates the shared range even when the report ran in a new window.
        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
