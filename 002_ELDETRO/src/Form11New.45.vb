' Each menu handler here runs one report from a new ReportEssReport2Net, but only when a chosen
' row of SK_FrmCusparty's grid holds 1 in column 1. It then copies the returned two-dimensional
' table into the shared DispRecord buffer. Every handler keeps the same order: clear the form, run
' the report over the stored range cdt1 to cdt2, copy the table, read a row and column pointer
' from a header cell, reload cdt1/cdt2 from the two cells it points to, close SK_FrmCusparty and
' redraw through Sk_ModSplitgrid. State is shared through fields outside these methods: retval2,
' DispStack, DispRecord, cdt1, cdt2 and NewWinFlag. The handlers differ only in the grid row they
' test and the report they call.
Imports System.Data.OleDb
Imports PmsEssReport2Net
Imports PmsRmAppNet4V2
Imports ELDETRO.Form11New
Partial Class Form11New

    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub RplInRplOutRegisterProdWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RplInRplOutRegisterProdWiseToolStripMenuItem.Click
        ' With On Error Resume Next, a failing statement is skipped and the next one runs, so
        ' later steps work on whatever the fields already hold.
        On Error Resume Next
        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        ' The range is held in locals because the report receives t1 and t2, and both are then
        ' overwritten from the result table before being written back to cdt1/cdt2.
        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2

        Form11Clear()
        Dim MyRep As New ReportEssReport2Net()
        ' Row 6, column 1 switches this report on; the cell text is compared with 1, so "1"
        ' passes. Rows 7 to 12 switch the other handlers.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            ' The result is keyed: Item("1") is a single value used as both DispStack and a row
            ' index, and Item("2") is the two-dimensional table.
            retval2 = MyRep.ProdwiseRInROutegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack,
                                                        DispRecord, LoginOperator, "", "", 0)
            sArray = retval2.Item("2")

            ' The copy uses sArray's own bounds in each dimension, so DispRecord must be at least
            ' that large; cells outside those bounds keep their earlier contents.
            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If
        ' Item("1") also names the DispRecord row whose column 0 holds the "|PMS|"-separated
        ' header read next.
        DispStack = retval2.Item("1")

        RecordCount2% = retval2.Item("1")
        ' Example: if Item("1") is 5 and DispRecord(5, 0) is "x|PMS|3|PMS|7", then ViewArray(1) is
        ' "3" and ViewArray(2) is "7", so the pointer row becomes 7.
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        ' ViewArray(1) is a column number held as text; adding 1 converts it to a number. In the
        ' example, t1 comes from DispRecord(7, 3) and t2 from DispRecord(7, 4).
        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        ' Writing back makes the next report run start from the range the table carries.
        cdt1 = t1
        cdt2 = t2

        ' SK_FrmCusparty is closed only after its grid cell has been read above.
        SK_FrmCusparty.Close()

        ' With NewWinFlag at 0 the display board is set up on this form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

    Public Sub RplInRplOutRegisterPackingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RplInRplOutRegisterPackingToolStripMenuItem.Click
        On Error Resume Next
        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2

        Form11Clear()
        Dim MyRep As New ReportEssReport2Net()
        ' Row 7 switches this report; the rest of the handler repeats the product-wise steps.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1) = 1 Then
            retval2 = MyRep.ProdwiseRInROutegisterPustakP_main(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack,
                                                               DispRecord, LoginOperator, "", "", 0)
            sArray = retval2.Item("2")

            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If
        DispStack = retval2.Item("1")

        RecordCount2% = retval2.Item("1")
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        ' The same header pointer decides which cells give the new range for this report.
        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        cdt1 = t1
        cdt2 = t2

        SK_FrmCusparty.Close()

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

    Public Sub RplInOutPartyProductWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RplInOutPartyProductWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2

        Form11Clear()
        Dim MyRep As New ReportEssReport2Net()
        ' Row 8 switches this report.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1) = 1 Then
            retval2 = MyRep.Sk_RplInOutReport_071009_main(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack,
                                                          DispRecord, LoginOperator, "", "", 0)
            sArray = retval2.Item("2")

            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If
        DispStack = retval2.Item("1")

        RecordCount2% = retval2.Item("1")
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        ' As in the other handlers, the end date is read from the column right after the start
        ' date.
        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        cdt1 = t1
        cdt2 = t2

        SK_FrmCusparty.Close()

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

    Public Sub BillCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BillCopyToolStripMenuItem.Click
        On Error Resume Next
        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2
        Form11Clear()

        Dim MyRep As New ReportEssReport2Net()
        ' Row 10 switches this report; rows are tied to handlers, not to their order in this
        ' class.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(10, 1) = 1 Then
            retval2 = MyRep.AS_ReplaceInOutBillCopyRegister_150911_MAIN(Me, ADOStrcnn, UseReportDateUniv, t1, t2,
                                                                        DispStack, DispRecord, LoginOperator, "", "", 0)
            sArray = retval2.Item("2")

            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If
        DispStack = retval2.Item("1")

        ' The header row comes from Item("1"), not from the bounds of the copied array.
        RecordCount2% = retval2.Item("1")
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        cdt1 = t1
        cdt2 = t2

        SK_FrmCusparty.Close()

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

    Public Sub DebitPurRplReconToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DebitPurRplReconToolStripMenuItem.Click
        On Error Resume Next

        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2
        Form11Clear()


        Dim MyRep As New ReportEssReport2Net()

        ' Row 9 switches this report.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(9, 1) = 1 Then

            ' CallByName finds the method by name at run time, so a mismatch in name or arguments
            ' shows up only as a run-time error. On Error Resume Next skips that error and retval2
            ' keeps its previous value. This call passes three fewer arguments than most handlers.
            retval2 = CallByName(MyRep, "NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, t1, t2,
                                 DispStack, DispRecord, LoginOperator)
            sArray = retval2.Item("2")

            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If
        DispStack = retval2.Item("1")

        RecordCount2% = retval2.Item("1")
        ' The header split needs at least three parts, since element 2 is read next.
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        cdt1 = t1
        cdt2 = t2

        SK_FrmCusparty.Close()
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

    Public Sub BillCopyStatusWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BillCopyStatusWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2

        Form11Clear()
        Dim MyRep As New ReportEssReport2Net()
        ' Row 11 switches this report.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(11, 1) = 1 Then
            retval2 = MyRep.NK_ReplaceInOutBillCopy_status_MAIN(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack,
                                                                DispRecord, LoginOperator, "", "", 0)
            sArray = retval2.Item("2")

            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If
        DispStack = retval2.Item("1")

        RecordCount2% = retval2.Item("1")
        ' Same pointer scheme: element 1 gives the column and element 2 the row of the range
        ' cells.
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        cdt1 = t1
        cdt2 = t2

        SK_FrmCusparty.Close()
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

    Public Sub SummaryToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SummaryToolStripMenuItem1.Click
        On Error Resume Next
        Dim sArray, kk0, kk1, NewWin
        Dim ViewArray() As String, RecordCount%, RecordCount2%, j

        Dim t1 As Date = cdt1
        Dim t2 As Date = cdt2

        Form11Clear()
        Dim MyRep As New ReportEssReport2Net()
        ' Row 12 switches this report.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(12, 1) = 1 Then
            ' Like the CallByName call above, this report takes eight arguments, without the two
            ' empty strings and the trailing 0.
            retval2 = MyRep.RG_RplInOutRegister_Summary(Me, ADOStrcnn, UseReportDateUniv, t1, t2, DispStack, DispRecord, LoginOperator)
            sArray = retval2.Item("2")

            For kk0 = LBound(sArray, 1) To UBound(sArray, 1)
                For kk1 = LBound(sArray, 2) To UBound(sArray, 2)
                    DispRecord(kk0, kk1) = sArray(kk0, kk1)
                Next
            Next
        End If

        ' DispStack is taken from Item("1") here just as in the other handlers, after the copy
        ' block.
        DispStack = retval2.Item("1")

        RecordCount2% = retval2.Item("1")
        ViewArray = Split(DispRecord(RecordCount2%, 0), "|PMS|")
        RecordCount2% = Val(ViewArray(2))

        t1 = DispRecord(RecordCount2%, ViewArray(1))
        t2 = DispRecord(RecordCount2%, ViewArray(1) + 1)

        cdt1 = t1
        cdt2 = t2

        ' The form is closed before the redraw so the board is set up after the selection form has
        ' gone.
        SK_FrmCusparty.Close()

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)
    End Sub

End Class
