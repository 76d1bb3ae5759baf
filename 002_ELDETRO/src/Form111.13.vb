' Five menu handlers that run management reports and load their results into the shared display
' grid. Each one seeds the period from pms.cdt1 and pms.cdt2 and passes the target form, the
' connection string, dispstack and pms.DispRecord to one PmsMGTReportNet4 method. It then copies
' the returned 2-D array (key "2") into pms.DispRecord, takes the new stack position (key "1")
' into dispstack, and reads the period back from that row into pms.cdt1 and pms.cdt2. It finishes
' with JK_SettingDisplayBoard, so these shared values must be set before that call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports VB_NetExcelDLL.VB_NetExcelDLL
Imports VB_AccessDllToNet.VB_AccessDLLToNet4
Imports VB_DllpmsCommon.VB_DLLPMSCommon
Imports RptService
Imports PMSWNET.Sk_ModSplitgrid
Partial Friend Class Form111

    'Declaration for Reports

    'End of Decl. For Reports


#Region "FormMngtReportHerarchicalGrid"

    ''' <summary>
    ''' Runs ProductLedgerByInvoiceHead_MAIN and shows its result, either in a fresh Form111 or in
    ''' this form, depending on NewWinFlag.
    ''' </summary>
    Sub mnuproductledbyinvhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuproductledbyinvhead.Click


        ' Any runtime error here is ignored and the next statement runs, so a failed report call
        ' or a bad index does not stop the date read-back or the display board refresh.
        On Error Resume Next
        Dim Filewrite As String
        Dim fieldarr() As String
        Dim ArrItem, ArrItem2 As Object

        Dim i As Object
        Dim j As Object
        ' The report period starts from the dates the previous report left in pms.cdt1 and
        ' pms.cdt2.
        Dim MyStartDate As Date = pms.cdt1
        Dim MyEndDate As Date = pms.cdt2

        Dim MyInvPurchaseRegisrResp As New PmsMGTReportNet4.PmsMGTReportNet4


        Dim MyForm1 As New Form111 ''Do Not Change This
        Dim MyForm2 As New Form111
        ' When NewWinFlag is positive, the report is drawn on a new Form111; otherwise this form
        ' is cleared and reused.
        If (NewWinFlag > 0) Then
            ' After this assignment both variables point to the same new instance, so the focus
            ' call on MyForm2 below targets the form that received the report.
            MyForm1 = MyForm2


            pms.retval2 = MyInvPurchaseRegisrResp.ProductLedgerByInvoiceHead_MAIN(MyForm1, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item "2" of the result is indexed as a two-dimensional array and copied row by row
            ' into pms.DispRecord.
            ArrItem = pms.retval2.Item("2")

            ' LBound and UBound with dimension 2 let the copy follow whatever row and column
            ' bounds the report returns.
            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            MyForm2.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form and hiding Combo1 and Combo2 happens before the report call, so
            ' the old content is gone before the new rows are written.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = MyInvPurchaseRegisrResp.ProductLedgerByInvoiceHead_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' Item "1" is the stack position of the rows just added; the same value is used below as
        ' the row index into pms.DispRecord.
        dispstack = pms.retval2.Item("1")



        Dim currpos As Integer = pms.retval2.Item("1")
        ' Column 0 of that row holds fields joined by "|PMS|", and the second field is a column
        ' number. For example, if it reads "a|PMS|5", the start date is taken from column 5 and
        ' the end date from column 6.
        fieldarr = Split(pms.DispRecord(currpos, 0), "|PMS|")
        MyStartDate = pms.DispRecord(currpos, fieldarr(1))
        MyEndDate = pms.DispRecord(currpos, CDbl(fieldarr(1)) + 1)
        ' The dates are written back so that the next report starts from the period stored with
        ' this row.
        pms.cdt1 = MyStartDate
        pms.cdt2 = MyEndDate

        ' The display board is refreshed on Me even when the report went to a new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow as the handler above, but the rows come from SK_MSRShareReport_Main.
    ''' </summary>
    Sub mnurptmgtlistshareall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptmgtlistshareall.Click


        On Error Resume Next
        Dim Filewrite As String
        Dim fieldarr() As String
        Dim ArrItem, ArrItem2 As Object

        Dim i As Object
        Dim j As Object
        Dim MyStartDate As Date = pms.cdt1
        Dim MyEndDate As Date = pms.cdt2

        Dim MyInvPurchaseRegisrResp As New PmsMGTReportNet4.PmsMGTReportNet4


        Dim MyForm1 As New Form111 ''Do Not Change This
        Dim MyForm2 As New Form111
        ' Chooses between a new window and this form, as in the other handlers; only the report
        ' method differs.
        If (NewWinFlag > 0) Then
            MyForm1 = MyForm2


            pms.retval2 = MyInvPurchaseRegisrResp.SK_MSRShareReport_Main(MyForm1, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            MyForm2.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = MyInvPurchaseRegisrResp.SK_MSRShareReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        ' The returned position is converted to Integer here, and the stored column number is
        ' converted implicitly because Option Strict is off.
        Dim currpos As Integer = pms.retval2.Item("1")
        fieldarr = Split(pms.DispRecord(currpos, 0), "|PMS|")
        MyStartDate = pms.DispRecord(currpos, fieldarr(1))
        MyEndDate = pms.DispRecord(currpos, CDbl(fieldarr(1)) + 1)
        pms.cdt1 = MyStartDate
        pms.cdt2 = MyEndDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)


    End Sub


    ''' <summary>
    ''' Same flow, using SharingReportAsm_Main as the source of the rows and the stack position.
    ''' </summary>
    Sub mnurptmgtlistshareasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptmgtlistshareasm.Click


        On Error Resume Next
        Dim Filewrite As String
        Dim fieldarr() As String
        Dim ArrItem, ArrItem2 As Object

        Dim i As Object
        Dim j As Object
        Dim MyStartDate As Date = pms.cdt1
        Dim MyEndDate As Date = pms.cdt2

        Dim MyInvPurchaseRegisrResp As New PmsMGTReportNet4.PmsMGTReportNet4


        Dim MyForm1 As New Form111 ''Do Not Change This
        Dim MyForm2 As New Form111
        If (NewWinFlag > 0) Then
            MyForm1 = MyForm2


            pms.retval2 = MyInvPurchaseRegisrResp.SharingReportAsm_Main(MyForm1, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            MyForm2.MSHFlexGrid1.Focus()
        Else
            ' This form is reset and its two combo boxes hidden before the report writes into it.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = MyInvPurchaseRegisrResp.SharingReportAsm_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")


        Dim currpos As Integer = pms.retval2.Item("1")
        ' Reads the period from the row at the returned position: the second "|PMS|" field names
        ' the start-date column, and the column after it holds the end date.
        fieldarr = Split(pms.DispRecord(currpos, 0), "|PMS|")
        MyStartDate = pms.DispRecord(currpos, fieldarr(1))
        MyEndDate = pms.DispRecord(currpos, CDbl(fieldarr(1)) + 1)
        pms.cdt1 = MyStartDate
        pms.cdt2 = MyEndDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow, driven by SK_HQRWiseGroupwiseProdSaleReport_MAIN.
    ''' </summary>
    Sub mnuterranalysisgroupproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisgroupproduct.Click

        On Error Resume Next
        Dim Filewrite As String
        Dim fieldarr() As String
        Dim ArrItem, ArrItem2 As Object

        Dim i As Object
        Dim j As Object
        Dim MyStartDate As Date = pms.cdt1
        Dim MyEndDate As Date = pms.cdt2

        Dim MyInvPurchaseRegisrResp As New PmsMGTReportNet4.PmsMGTReportNet4


        Dim MyForm1 As New Form111 ''Do Not Change This
        Dim MyForm2 As New Form111
        If (NewWinFlag > 0) Then
            MyForm1 = MyForm2


            pms.retval2 = MyInvPurchaseRegisrResp.SK_HQRWiseGroupwiseProdSaleReport_MAIN(MyForm1, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            MyForm2.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = MyInvPurchaseRegisrResp.SK_HQRWiseGroupwiseProdSaleReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' dispstack takes the returned position, so the next report call receives the updated
        ' stack.
        dispstack = pms.retval2.Item("1")

        Dim currpos As Integer = pms.retval2.Item("1")
        fieldarr = Split(pms.DispRecord(currpos, 0), "|PMS|")
        MyStartDate = pms.DispRecord(currpos, fieldarr(1))
        ' CDbl turns the stored column text into a number so that adding 1 selects the following
        ' column.
        MyEndDate = pms.DispRecord(currpos, CDbl(fieldarr(1)) + 1)
        pms.cdt1 = MyStartDate
        pms.cdt2 = MyEndDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, driven by SK_HQRPerformanceReport_MAIN.
    ''' </summary>
    Sub mnuterranalysisHqtrperformance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisHqtrperformance.Click


        On Error Resume Next
        Dim Filewrite As String
        Dim fieldarr() As String
        Dim ArrItem, ArrItem2 As Object

        Dim i As Object
        Dim j As Object
        Dim MyStartDate As Date = pms.cdt1
        Dim MyEndDate As Date = pms.cdt2

        Dim MyInvPurchaseRegisrResp As New PmsMGTReportNet4.PmsMGTReportNet4


        Dim MyForm1 As New Form111 ''Do Not Change This
        Dim MyForm2 As New Form111
        If (NewWinFlag > 0) Then
            MyForm1 = MyForm2


            ' In the new-window branch, MyForm1 already refers to MyForm2, so the report rows land
            ' on the window that receives focus.
            pms.retval2 = MyInvPurchaseRegisrResp.SK_HQRPerformanceReport_MAIN(MyForm1, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            MyForm2.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = MyInvPurchaseRegisrResp.SK_HQRPerformanceReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, MyStartDate, MyEndDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ArrItem = pms.retval2.Item("2")

            For i = LBound(ArrItem) To UBound(ArrItem)
                For j = LBound(ArrItem, 2) To UBound(ArrItem, 2)
                    pms.DispRecord(i, j) = ArrItem(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If


        dispstack = pms.retval2.Item("1")


        Dim currpos As Integer = pms.retval2.Item("1")
        fieldarr = Split(pms.DispRecord(currpos, 0), "|PMS|")
        ' Reads the start date from the column named in the row's header field, and the end date
        ' from the column after it.
        MyStartDate = pms.DispRecord(currpos, fieldarr(1))
        MyEndDate = pms.DispRecord(currpos, CDbl(fieldarr(1)) + 1)
        pms.cdt1 = MyStartDate
        pms.cdt2 = MyEndDate

        ' Runs last, after pms.DispRecord, dispstack and the period have been updated, so the
        ' board reflects the new report.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)


    End Sub

#End Region

End Class
