' Menu handlers on Form11New that run reports either into this form or into a freshly created
' Form11New, depending on NewWinFlag. Most handlers pass the target form, ADOStrcnn, the cdt1 to
' cdt2 date range, DispStack and DispRecord to an external report routine. They then copy the
' returned 2-D array (key "2") into DispRecord and take the new stack level from key "1". They
' read the report's own date range from that DispRecord row back into cdt1 and cdt2, and pass the
' target form to JK_SettingDisplayBoard. The two monthly handlers instead check for a Report_Rpt
' folder under WArea, seed temp333 with one row and open a print preview.
Imports System.Web
Imports System.Web.Mail
Imports System.IO
Imports System.Drawing.Printing
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the daily product report; everything after the If depends on retval2 having been filled
    ''' by the report call in whichever branch ran.
    ''' </summary>
    Public Sub DailyProductReportToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DailyProductReportToolStripMenuItem1.Click
        ' With On Error Resume Next, any failing statement is skipped. If the report call itself
        ' fails, retval2 keeps whatever an earlier report left in it, and the remaining steps work
        ' on that.
        On Error Resume Next

        Dim retval As Object
        Dim i As Object, j As Object, ArrVal() As String, k As Integer
        Dim FrmDt As Date
        Dim EndDT As Date
        ' A new report object and a new myNewWin are created on every click, but myNewWin receives
        ' output only when NewWinFlag is positive.
        Dim myReportEssNet As New PmsEssReportNet.ReportEssNet
        Dim myNewWin As New Form11New, curFrm As New Form11New

        FrmDt = cdt1
        EndDT = cdt2

        ' A positive NewWinFlag sends the report to myNewWin. Otherwise this form is cleared and
        ' reused, with Combo1 and Combo2 hidden.
        If NewWinFlag > 0 Then
            curFrm = myNewWin
            retval2 = myReportEssNet.MR_DailyProductReport_Main(myNewWin, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, Pms.LoginOperator)
            retval = retval2("2")
            ' Copies cell by cell using the returned array's own bounds, so DispRecord must be at
            ' least that large in both dimensions. An index outside it raises an error that is
            ' skipped, so that cell is not copied.
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            myNewWin.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = myReportEssNet.MR_DailyProductReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, Pms.LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Key "1" holds the stack level of the report just shown; the same value is used as the
        ' DispRecord row whose column 0 carries that report's header fields.
        DispStack = retval2("1")

        k = retval2("1")
        ' Column 0 of that row holds fields joined by "|PMS|". The second field is the column
        ' holding the start date, and the end date is in the next column. Example: "R|PMS|5" gives
        ' ArrVal(1) = "5", so FrmDt comes from column 5 and EndDT from column 6, because the
        ' string "5" plus 1 converts to 6.
        ArrVal = Split(DispRecord(k, 0), "|PMS|")
        FrmDt = DispRecord(k, ArrVal(1))
        EndDT = DispRecord(k, ArrVal(1) + 1)

        ' Writing the dates back makes the report's own range the current range for the next menu
        ' action.
        cdt1 = FrmDt
        cdt2 = EndDT

        ' IIf picks the same form that received the report, so the display board is set up on the
        ' window actually showing it.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, myNewWin, Me))

    End Sub

    ''' <summary>
    ''' Same flow as the daily product report, using MR_SaleWithoutOrderQuotation_Main.
    ''' </summary>
    Public Sub SaleWithoutOrderQuotationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleWithoutOrderQuotationToolStripMenuItem.Click
        On Error Resume Next
        Dim retval As Object
        Dim i As Object, j As Object, ArrVal() As String, k As Integer
        Dim FrmDt As Date
        Dim EndDT As Date
        Dim myReportEssNet As New PmsEssReportNet.ReportEssNet
        Dim myNewWin As New Form11New, curFrm As New Form11New

        FrmDt = cdt1
        EndDT = cdt2

        If NewWinFlag > 0 Then
            curFrm = myNewWin
            retval2 = myReportEssNet.MR_SaleWithoutOrderQuotation_Main(myNewWin, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, Pms.LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            myNewWin.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = myReportEssNet.MR_SaleWithoutOrderQuotation_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        k = retval2("1")
        ArrVal = Split(DispRecord(k, 0), "|PMS|")
        FrmDt = DispRecord(k, ArrVal(1))
        EndDT = DispRecord(k, ArrVal(1) + 1)

        cdt1 = FrmDt
        cdt2 = EndDT

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, myNewWin, Me))

    End Sub

    ''' <summary>
    ''' Same flow, but the report method is looked up by its name at run time through CallByName.
    ''' </summary>
    Public Sub PurchaseSaleReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseSaleReportToolStripMenuItem.Click
        On Error Resume Next


        Dim retval As Object
        Dim i As Object, j As Object, ArrVal() As String, k As Integer
        Dim FrmDt As Date
        Dim EndDT As Date
        Dim myReportEssReport2Net As New PmsEssReport2Net.ReportEssReport2Net
        Dim myNewWin As New Form11New, curFrm As New Form11New


        FrmDt = cdt1
        EndDT = cdt2

        If NewWinFlag > 0 Then

            curFrm = myNewWin
            ' FrmDt and EndDT still equal cdt1 and cdt2 here, so the same range is passed as in
            ' the other handlers. CallByName forwards the arguments in the order listed.
            retval2 = CallByName(myReportEssReport2Net, "MR_BillWisePurSale_Fast_Main", CallType.Method, myNewWin, ADOStrcnn, UseReportDateUniv, FrmDt, EndDT, DispStack, DispRecord, Pms.LoginOperator)
            retval = retval2("2")

            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            myNewWin.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = CallByName(myReportEssReport2Net, "MR_BillWisePurSale_Fast_Main", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, FrmDt, EndDT, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        k = retval2("1")
        ArrVal = Split(DispRecord(k, 0), "|PMS|")
        FrmDt = DispRecord(k, ArrVal(1))
        EndDT = DispRecord(k, ArrVal(1) + 1)

        cdt1 = FrmDt
        cdt2 = EndDT

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, myNewWin, Me))

    End Sub

    ''' <summary>
    ''' Does not fill the grid; it prepares temp333 and opens a print preview.
    ''' </summary>
    Public Sub MonthlySaleOutstandingReportToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MonthlySaleOutstandingReportToolStripMenuItem1.Click

        On Error Resume Next

        Dim FrmDt As Date
        Dim EndDT As Date

        Dim FSO As New IWshRuntimeLibrary.FileSystemObject

        FrmDt = cdt1
        EndDT = cdt2

        ' Stops with a message when the folder WArea\Report_Rpt is absent, before any table is
        ' touched.
        If FSO.FolderExists(WArea & "\" & "Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' Deleting first and then inserting leaves temp333 with the single row dinteger = 1, when
        ' both statements succeed, for the preview routine that follows.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        RG_PrintFunction.MR_SaleOutstandingHqtrPartyPreview()

    End Sub

    ''' <summary>
    ''' Extract register follows the common flow, but it clears the form with Extra1Clear and finds
    ''' the date row differently.
    ''' </summary>
    Public Sub ExtractRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtractRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim retval As Object
        Dim i As Object, j As Object, ArrVal() As String, k As Integer
        Dim FrmDt As Date
        Dim EndDT As Date
        Dim myPmsEssac4 As New PmsEssacNet.PmsEssac4
        Dim myNewWin As New Form11New, curFrm As New Form11New


        FrmDt = cdt1
        EndDT = cdt2

        If NewWinFlag > 0 Then

            curFrm = myNewWin
            retval2 = myPmsEssac4.MR_ExtractRegister_Main(myNewWin, ADOStrcnn, UseReportDateUniv, FrmDt, EndDT, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")

            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            myNewWin.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = myPmsEssac4.MR_ExtractRegister_Main(Me, ADOStrcnn, UseReportDateUniv, FrmDt, EndDT, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        k = retval2("1")
        ' The third "|PMS|" field of the header names the row that holds the dates. Example:
        ' "R|PMS|3|PMS|7" gives k = 7, FrmDt from DispRecord(7, 3) and EndDT from DispRecord(7,
        ' 4). Val returns 0 for a non-numeric field, which points at row 0.
        ArrVal = Split(DispRecord(k, 0), "|PMS|")

        k = Val(ArrVal(2))
        FrmDt = DispRecord(k, ArrVal(1))
        EndDT = DispRecord(k, ArrVal(1) + 1)

        cdt1 = FrmDt
        cdt2 = EndDT

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, myNewWin, Me))

    End Sub

    ''' <summary>
    ''' LC register uses the same steps as the extract register, including reading the date row from
    ''' the third header field.
    ''' </summary>
    Public Sub LCRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LCRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim retval As Object
        Dim i As Object, j As Object, ArrVal() As String, k As Integer
        Dim FrmDt As Date
        Dim EndDT As Date
        Dim myPmsEssac4 As New PmsEssacNet.PmsEssac4
        Dim myNewWin As New Form11New, curFrm As New Form11New


        FrmDt = cdt1
        EndDT = cdt2

        If NewWinFlag > 0 Then

            curFrm = myNewWin
            retval2 = myPmsEssac4.MR_LCRegister_Main(myNewWin, ADOStrcnn, UseReportDateUniv, FrmDt, EndDT, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            myNewWin.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = myPmsEssac4.MR_LCRegister_Main(Me, ADOStrcnn, UseReportDateUniv, FrmDt, EndDT, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)
                For j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(i, j) = retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        k = retval2("1")
        ArrVal = Split(DispRecord(k, 0), "|PMS|")

        ' As in the extract register, the dates are taken from the row named in the header rather
        ' than from the header row itself.
        k = Val(ArrVal(2))
        FrmDt = DispRecord(k, ArrVal(1))
        EndDT = DispRecord(k, ArrVal(1) + 1)

        cdt1 = FrmDt
        cdt2 = EndDT

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, myNewWin, Me))

    End Sub

    ''' <summary>
    ''' Same folder check and temp333 preparation as the monthly sale outstanding handler, followed
    ''' by the monthly expense preview.
    ''' </summary>
    Public Sub MonthlyExpenseReportToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MonthlyExpenseReportToolStripMenuItem1.Click

        On Error Resume Next

        Dim FrmDt As Date
        Dim EndDT As Date

        Dim FSO As New IWshRuntimeLibrary.FileSystemObject

        FrmDt = cdt1
        EndDT = cdt2

        If FSO.FolderExists(WArea & "\" & "Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")

        RG_PrintFunction.MR_MonthlyExpensePreview()

    End Sub


End Class
