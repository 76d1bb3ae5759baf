' Menu handlers that run purchase and debit reports through a report object and load the results
' into the shared grid state. Each handler either fills a freshly created Form11New, when
' NewWinFlag is above zero, or clears and reuses this form with Combo1 and Combo2 hidden. The
' report call returns a keyed result. Item "2" is a two-dimensional array copied cell by cell into
' DispRecord. Item "1" becomes DispStack and is the row that holds the report's saved settings.
' The date range is read back from that row into cdt1 and cdt2, and JK_SettingDisplayBoard then
' lays out whichever form was used.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Convert


Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    Public Sub mnurptpurbillcopybyproductsingle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybyproductsingle.Click
        ' With Resume Next, any failing step is skipped silently. If the report call fails, the
        ' assignment to retval2 never happens, so the rest of the handler works on whatever the
        ' previous report left there.
        On Error Resume Next
        Dim Dat1 As Date = cdt1
        Dim Dat2 As Date = cdt2
        Dim RepEss As New PmsEssReportNet.ReportEssNet
        Dat1 = cdt1
        Dat2 = cdt2
        Dim newfrm As Form11New
        Dim newfrmL As Form11New
        newfrm = New Form11New
        newfrmL = New Form11New
        Dim bb, cc, jk As Object
        Dim arry() As String
        Dim i As Integer
        If NewWinFlag > 0 Then
            ' newfrm and newfrmL now point to the same instance. The form the report fills is
            ' therefore the one that gets focus and is later passed to JK_SettingDisplayBoard.
            newfrm = newfrmL
            retval2 = RepEss.PurchaseReportBillCopyByProductSingle_Main(newfrm, ADOStrcnn, UseReportDateUniv, Dat1, Dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            bb = retval2.Item("2")
            ' LBound and UBound on dimensions 1 and 2 walk the whole returned table. DispRecord is
            ' not resized here, so any cell outside its bounds raises an error that Resume Next
            ' skips, and that cell is lost.
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            newfrmL.MSHFlexGrid1.Focus()
        Else
            ' When this form is reused, Form11Clear wipes the current display and the combo
            ' filters are hidden before the report draws here.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = RepEss.PurchaseReportBillCopyByProductSingle_Main(Me, ADOStrcnn, UseReportDateUniv, Dat1, Dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" serves twice: as the new DispStack depth and as the DispRecord row whose column
        ' 0 holds "|PMS|"-separated text.
        DispStack = CShort(retval2.Item("1"))
        i = CInt(retval2.Item("1"))
        ' Element 1 of the split is a column number within the same row. The start date sits in
        ' that column and the end date in the next one. For example, a column 0 of "a|PMS|7" gives
        ' Dat1 from column 7 and Dat2 from column 8, because under Option Strict Off the string
        ' "7" plus 1 is added as a number.
        arry = Split(DispRecord(i, 0), "|PMS|")
        Dat1 = CDate(DispRecord(i, arry(1)))
        Dat2 = CDate(DispRecord(i, arry(1) + 1))
        ' Writing back to cdt1 and cdt2 makes the range stored by this report the starting range
        ' for the next report run from the menu.
        cdt1 = Dat1
        cdt2 = Dat2
        ' IIf evaluates both forms and returns the one that was filled. The trailing 0 is passed
        ' unchanged to the display routine.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newfrm, Me), 0)
        Exit Sub
    End Sub
    Public Sub mnurptpurbillcopydebit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopydebit.Click
        On Error Resume Next
        Dim RepEss As New PmsEssReportNet.ReportEssNet
        Dim Dat1, Dat2 As Date
        Dat1 = cdt1
        Dat2 = cdt2
        Dim newfrm As Form11New
        Dim newfrmL As Form11New
        newfrm = New Form11New
        newfrmL = New Form11New
        Dim bb, cc, jk As Object
        Dim arry() As String
        Dim i As Integer
        If NewWinFlag > 0 Then
            newfrm = newfrmL
            ' The flow is the same as the single-product bill copy handler, with
            ' debitpartyWiseDateWise_Main as the report, and the same blank strings and zero are
            ' passed.
            retval2 = RepEss.debitpartyWiseDateWise_Main(newfrm, ADOStrcnn, UseReportDateUniv, Dat1, Dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            newfrmL.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = RepEss.debitpartyWiseDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, Dat1, Dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            MSHFlexGrid1.Focus()
        End If
        ' If DispRecord(i, 0) has no "|PMS|" separator, arry(1) raises an error and both date
        ' reads are skipped. Dat1 and Dat2 then keep the values taken from cdt1 and cdt2 at the
        ' top, and those same values are written back.
        DispStack = CShort(retval2.Item("1"))
        i = CInt(retval2.Item("1"))
        arry = Split(DispRecord(i, 0), "|PMS|")
        Dat1 = CDate(DispRecord(i, arry(1)))
        Dat2 = CDate(DispRecord(i, arry(1) + 1))
        cdt1 = Dat1
        cdt2 = Dat2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newfrm, Me), 0)
        Exit Sub
    End Sub
    Public Sub mnurptpurchallanbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurchallanbillwise.Click
        On Error Resume Next
        Dim Dat1 As Date = cdt1
        Dim Dat2 As Date = cdt2
        Dim RepEss As New PmsEssReportNet.ReportEssNet
        Dim newfrm As Form11New
        Dim newfrmL As Form11New
        newfrm = New Form11New
        newfrmL = New Form11New
        Dim bb, cc, jk As Object
        Dim arry() As String
        Dim i As Integer
        If NewWinFlag > 0 Then
            newfrm = newfrmL
            ' The flow repeats once more, this time with K_Disp_ReportPur29Challan_Main filling
            ' the target form.
            retval2 = RepEss.K_Disp_ReportPur29Challan_Main(newfrm, ADOStrcnn, UseReportDateUniv, Dat1, Dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            newfrmL.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = RepEss.K_Disp_ReportPur29Challan_Main(Me, ADOStrcnn, UseReportDateUniv, Dat1, Dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            MSHFlexGrid1.Focus()
        End If
        ' The result keys are read the same way as in the handlers above, so this report must
        ' return its settings row index as item "1".
        DispStack = CShort(retval2.Item("1"))
        i = CInt(retval2.Item("1"))
        arry = Split(DispRecord(i, 0), "|PMS|")
        Dat1 = CDate(DispRecord(i, arry(1)))
        Dat2 = CDate(DispRecord(i, arry(1) + 1))
        cdt1 = Dat1
        cdt2 = Dat2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newfrm, Me), 0)
        Exit Sub
    End Sub
    Public Sub mnurptpurprodall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurprodall.Click
        On Error Resume Next
        Dim Dat1 As Date = cdt1
        Dim Dat2 As Date = cdt2
        Dim RepEss As New PmsEssReportNet.ReportEssNet
        Dim newfrm As Form11New
        Dim newfrmL As Form11New
        newfrm = New Form11New
        newfrmL = New Form11New
        Dim bb, cc, jk As Object
        Dim arry() As String
        Dim i As Integer
        If NewWinFlag > 0 Then
            newfrm = newfrmL
            ' CallByName looks the method up by name at run time, so a missing or renamed method
            ' only raises an error that Resume Next skips. This call passes cdt1 and cdt2 directly
            ' and ends at LoginOperator, without the blank strings and zero used by the handlers
            ' above.
            retval2 = CallByName(RepEss, "ProductWisePurchaseReport_Fast_Main", CallType.Method, newfrm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            newfrmL.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = CallByName(RepEss, "ProductWisePurchaseReport_Fast_Main", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            MSHFlexGrid1.Focus()
        End If
        DispStack = CShort(retval2.Item("1"))
        i = CInt(retval2.Item("1"))
        arry = Split(DispRecord(i, 0), "|PMS|")
        ' In this handler Dat1 and Dat2 are not used before this point. They only carry the dates
        ' found in the report's settings row back into cdt1 and cdt2.
        Dat1 = CDate(DispRecord(i, arry(1)))
        Dat2 = CDate(DispRecord(i, arry(1) + 1))
        cdt1 = Dat1
        cdt2 = Dat2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newfrm, Me), 0)
        Exit Sub
    End Sub
    Public Sub mnurptpurprodcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurprodcomp.Click
        On Error Resume Next
        Dim Dat1 As Date = cdt1
        Dim Dat2 As Date = cdt2
        Dim RepEss As New PmsEssReportNet.ReportEssNet
        Dim newfrm As Form11New
        Dim newfrmL As Form11New
        newfrm = New Form11New
        newfrmL = New Form11New
        Dim bb, cc, jk As Object
        Dim arry() As String
        Dim i As Integer
        If NewWinFlag > 0 Then
            newfrm = newfrmL
            ' The handler follows the same late-bound pattern, resolving
            ' SK_PurchTransferInReportCompWise_100909_Fast_Main by name with the same argument
            ' list as the product-wise report.
            retval2 = CallByName(RepEss, "SK_PurchTransferInReportCompWise_100909_Fast_Main", CallType.Method, newfrm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            newfrmL.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = CallByName(RepEss, "SK_PurchTransferInReportCompWise_100909_Fast_Main", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            bb = retval2.Item("2")
            For cc = LBound(bb, 1) To UBound(bb, 1)
                For jk = LBound(bb, 2) To UBound(bb, 2)
                    DispRecord(cc, jk) = bb(cc, jk)
                Next jk
            Next cc
            MSHFlexGrid1.Focus()
        End If
        DispStack = CShort(retval2.Item("1"))
        i = CInt(retval2.Item("1"))
        arry = Split(DispRecord(i, 0), "|PMS|")
        ' The date columns are found from this report's own settings row, as above. If the row or
        ' its separator is absent, the dates read at the top of the handler are written back
        ' unchanged.
        Dat1 = CDate(DispRecord(i, arry(1)))
        Dat2 = CDate(DispRecord(i, arry(1) + 1))
        cdt1 = Dat1
        cdt2 = Dat2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newfrm, Me), 0)
        Exit Sub
    End Sub
End Class
