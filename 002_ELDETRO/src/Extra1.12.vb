' Five menu handlers on this form each run one report through a new PmsSmEssNet object and then
' load its output into the shared display state. NewWinFlag decides whether the report is drawn on
' a fresh Extra1 instance or on this form after Extra1Clear and hiding Combo1 and Combo2. Every
' handler passes the shared range cdt1/cdt2, DispStack, DispRecord, ADOStrcnn and LoginOperator to
' the report call. It then copies the returned array into DispRecord, takes the new DispStack from
' the result, and reads the range back into cdt1/cdt2 before calling JK_SettingDisplayBoard. The
' handlers share one shape, so a change to that flow must be made in all five.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Runs the SaleReportBillAllBillBySalesMan_Main report; the other four handlers repeat this
    ''' flow with a different report method.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesman_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesman.Click
        ' Any error is skipped and the next statement runs, so a failed step leaves the shared
        ' values it would have set unchanged and the handler carries on.
        On Error Resume Next
        Dim i, j, k As Object
        Dim TmpNewDt1, TmpNewDt2 As Date

        ' The range handed to the report starts as the shared range, so a report opens with
        ' whatever range the last one stored.
        TmpNewDt1 = cdt1 : TmpNewDt2 = cdt2
        Dim EnggDll As New PmsSmEssNet.PmsSmEssNet
        Dim Enggbtn As New Extra1
        Dim EnggbtnView As New Extra1
        Dim bb() As String
        Dim d As Integer
        ' A positive NewWinFlag sends output to the fresh EnggbtnView form; otherwise this form is
        ' cleared and reused.
        If NewWinFlag > 0 Then
            Enggbtn = EnggbtnView
            retval2 = EnggDll.SaleReportBillAllBillBySalesMan_Main(Enggbtn, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' retval2 is read by key: "2" holds a two-dimensional array that is copied cell by
            ' cell into DispRecord using that array's own bounds, so DispRecord must be at least
            ' that large in both dimensions.
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            EnggbtnView.MSHFlexGrid1.Focus()
        Else
            ' Clearing first keeps rows from the previous report out of the grid that the report
            ' call fills on this form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EnggDll.SaleReportBillAllBillBySalesMan_Main(Me, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is both the new DispStack and the row of DispRecord whose column 0 holds a
        ' "|PMS|"-delimited header; field 1 is a column index and field 2 a row index.
        DispStack = retval2.Item("1") : d = retval2.Item("1") : bb = Split(DispRecord(d, 0), "|PMS|")
        ' Example: if the header read in the previous step is "a|PMS|3|PMS|7", bb(1) is "3", d
        ' becomes 7, and the next line reads DispRecord(7, 3) and DispRecord(7, 4).
        d = Val(bb(2))
        ' With Option Strict Off, bb(1) + 1 turns the string "3" into the number 4, so the end
        ' date sits in the column right after the start date.
        TmpNewDt1 = DispRecord(d, bb(1)) : TmpNewDt2 = DispRecord(d, bb(1) + 1)
        ' Storing the range read from the record makes it the starting range for the next report
        ' run from any handler.
        cdt1 = TmpNewDt1 : cdt2 = TmpNewDt2
        ' The display board is set on this form even when the report went to EnggbtnView.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as the handler above, with SK_SalesmanCollection_Main as the report method.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesmancollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesmancollection.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TmpNewDt1, TmpNewDt2 As Date

        TmpNewDt1 = cdt1 : TmpNewDt2 = cdt2
        Dim EnggDll As New PmsSmEssNet.PmsSmEssNet
        Dim Enggbtn As New Extra1
        Dim EnggbtnView As New Extra1
        Dim bb() As String
        Dim d As Integer
        If NewWinFlag > 0 Then
            Enggbtn = EnggbtnView
            ' Arguments follow the same order in every handler; the trailing "", "" and 0 are
            ' passed unchanged in all five.
            retval2 = EnggDll.SK_SalesmanCollection_Main(Enggbtn, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            EnggbtnView.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EnggDll.SK_SalesmanCollection_Main(Me, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If
        ' The header row and the date columns are read exactly as in the first handler, so the
        ' report must write its header in the same "|PMS|" layout.
        DispStack = retval2.Item("1") : d = retval2.Item("1") : bb = Split(DispRecord(d, 0), "|PMS|")
        d = Val(bb(2))
        TmpNewDt1 = DispRecord(d, bb(1)) : TmpNewDt2 = DispRecord(d, bb(1) + 1)
        cdt1 = TmpNewDt1 : cdt2 = TmpNewDt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, using Sk_CompanySalesSalesmanWise_Main.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesmancompanysale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesmancompanysale.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TmpNewDt1, TmpNewDt2 As Date

        TmpNewDt1 = cdt1 : TmpNewDt2 = cdt2
        Dim EnggDll As New PmsSmEssNet.PmsSmEssNet
        Dim Enggbtn As New Extra1
        Dim EnggbtnView As New Extra1
        Dim bb() As String
        Dim d As Integer
        If NewWinFlag > 0 Then
            Enggbtn = EnggbtnView
            ' Output goes to EnggbtnView here as well, while the grid copy and the range read back
            ' still land in the shared DispRecord and cdt1/cdt2.
            retval2 = EnggDll.Sk_CompanySalesSalesmanWise_Main(Enggbtn, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            EnggbtnView.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EnggDll.Sk_CompanySalesSalesmanWise_Main(Me, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1") : d = retval2.Item("1") : bb = Split(DispRecord(d, 0), "|PMS|")
        d = Val(bb(2))
        ' If the header has fewer than three fields, the error is skipped and cdt1/cdt2 take
        ' whatever TmpNewDt1 and TmpNewDt2 hold at that point.
        TmpNewDt1 = DispRecord(d, bb(1)) : TmpNewDt2 = DispRecord(d, bb(1) + 1)
        cdt1 = TmpNewDt1 : cdt2 = TmpNewDt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, using SK_OutStandingsSalesManWise_Main.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesmanoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesmanoutstanding.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TmpNewDt1, TmpNewDt2 As Date

        TmpNewDt1 = cdt1 : TmpNewDt2 = cdt2
        Dim EnggDll As New PmsSmEssNet.PmsSmEssNet
        Dim Enggbtn As New Extra1
        Dim EnggbtnView As New Extra1
        Dim bb() As String
        Dim d As Integer
        If NewWinFlag > 0 Then
            Enggbtn = EnggbtnView
            ' Passing DispStack and DispRecord lets the report method build on the current stack
            ' before this handler reads back the new position from key "1".
            retval2 = EnggDll.SK_OutStandingsSalesManWise_Main(Enggbtn, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            EnggbtnView.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EnggDll.SK_OutStandingsSalesManWise_Main(Me, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1") : d = retval2.Item("1") : bb = Split(DispRecord(d, 0), "|PMS|")
        d = Val(bb(2))
        TmpNewDt1 = DispRecord(d, bb(1)) : TmpNewDt2 = DispRecord(d, bb(1) + 1)
        cdt1 = TmpNewDt1 : cdt2 = TmpNewDt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, using ProductChallan_MAIN.
    ''' </summary>
    Public Sub mnurptallsalesmanchallanformat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformat.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TmpNewDt1, TmpNewDt2 As Date

        TmpNewDt1 = cdt1 : TmpNewDt2 = cdt2
        Dim EnggDll As New PmsSmEssNet.PmsSmEssNet
        Dim Enggbtn As New Extra1
        Dim EnggbtnView As New Extra1
        Dim bb() As String
        Dim d As Integer
        If NewWinFlag > 0 Then
            Enggbtn = EnggbtnView
            ' As in the other handlers, the copy step below needs key "2" to be a two-dimensional
            ' array; LBound(i, 2) fails on a one-dimensional result.
            retval2 = EnggDll.ProductChallan_MAIN(Enggbtn, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            EnggbtnView.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EnggDll.ProductChallan_MAIN(Me, ADOStrcnn, UseReportDateUniv, TmpNewDt1, TmpNewDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2.Item("2")
            For j = LBound(i) To UBound(i)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If
        ' DispStack and the header row index come from the same key, so the range read back
        ' belongs to the entry this report just pushed.
        DispStack = retval2.Item("1") : d = retval2.Item("1") : bb = Split(DispRecord(d, 0), "|PMS|")
        d = Val(bb(2))
        TmpNewDt1 = DispRecord(d, bb(1)) : TmpNewDt2 = DispRecord(d, bb(1) + 1)
        cdt1 = TmpNewDt1 : cdt2 = TmpNewDt2
        ' This runs only after the range has been saved, so the board is set once the shared state
        ' for this report is complete.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
