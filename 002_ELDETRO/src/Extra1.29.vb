' Five menu handlers each run one report routine from the PmsSmEssNet component over the date
' range held in pms.cdt1 and pms.cdt2, then load its output into shared display state. Each report
' returns a collection: item "2" is a two-dimensional table copied cell by cell into
' pms.DispRecord, and item "1" becomes pms.DispStack. NewWinFlag picks the target form: above zero
' the report is drawn on a fresh Extra1 instance, otherwise this form is cleared and reused.
' Afterwards a "|PMS|"-separated header in the stack's row locates the next date range, which is
' written back to pms.cdt1 and pms.cdt2 before JK_SettingDisplayBoard refreshes this form.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.data.OleDb
Imports ADODB
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    Public Sub mnurptSalesManMsrAnalysisReport_srmnthvolvall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesManMsrAnalysisReport_srmnthvolvall.Click
        ' On Error Resume Next makes a failed call, cast or index skip only that statement. For
        ' example, if the date lookups near the end fail, tdt1 and tdt2 keep the values read from
        ' pms.cdt1 and pms.cdt2, so the shared range stays as it was.
        On Error Resume Next
        Dim HoF1 As Object
        Dim HoF2 As Object

        Dim frmint As New Integer
        Dim RetDate, tdt1, tdt2 As Date
        Dim ErrorFound As Boolean

        ' The report covers the range left in pms.cdt1 and pms.cdt2, and the end of this handler
        ' replaces that range with dates taken from the report output.
        tdt1 = pms.cdt1
        tdt2 = pms.cdt2

        RetDate = tdt1

        Dim Obj As New PmsSmEssNet.PmsSmEssNet



        Dim MktDatenr As New Extra1
        Dim mkt2Datenr As New Extra1
        Dim SkSplit As String()
        Dim StackNo As Integer

        ' A positive NewWinFlag sends the output to a new Extra1 instance, so the current display
        ' is neither cleared nor overwritten.
        If NewWinFlag > 0 Then

            MktDatenr = mkt2Datenr
            ' The report receives the target form, connection string, report-date setting, range,
            ' current stack and record table, and the operator; the two empty strings and the zero
            ' are passed the same way by every handler here.
            pms.retval2 = Obj.nk_RsWiseMnthwisePBbillVolVal_Main(MktDatenr, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            ' Copying element by element writes into the existing pms.DispRecord rather than
            ' replacing it, so cells outside HoF1's bounds keep their earlier content; both
            ' dimensions use HoF1's own lower and upper bounds.
            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            mkt2Datenr.MSHFlexGrid1.Focus()

        Else

            ' The form is cleared and both combo boxes hidden before the report call, so the
            ' routine draws into an empty form.
            Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = Obj.nk_RsWiseMnthwisePBbillVolVal_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            MSHFlexGrid1.Focus()

        End If


        ' Item "1" becomes the new current stack and, through frmint, selects the row of
        ' pms.DispRecord whose column 0 holds that stack's header.
        pms.DispStack = CType(pms.retval2.Item("1"), Object)

        frmint = CType(pms.retval2.Item("1"), Object)

        ' Splitting on "|PMS|" yields element 1, the column of the start date, and element 2, the
        ' row holding the dates. Example: a header "x|PMS|4|PMS|7" gives frmint = 7, tdt1 =
        ' DispRecord(7, 4) and tdt2 = DispRecord(7, 5).
        SkSplit = Split(pms.DispRecord(frmint, 0), "|PMS|")

        frmint = Val(SkSplit(2))

        tdt1 = pms.DispRecord(frmint, SkSplit(1))

        ' SkSplit(1) is a string, so + with 1 converts it to a number and adds, giving the next
        ' column rather than a concatenation.
        tdt2 = pms.DispRecord(frmint, SkSplit(1) + 1)

        pms.cdt1 = tdt1
        pms.cdt2 = tdt2

        ' Flag 0 is used for the refresh, and it targets this form even when the report went to a
        ' new instance.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptsalesmanwisebillcoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebillcoll.Click
        ' Errors are suppressed here as well, so a failing report leaves pms.cdt1 and pms.cdt2
        ' holding the range read below.
        On Error Resume Next
        Dim HoF1 As Object
        Dim HoF2 As Object

        Dim frmint As New Integer
        Dim tdt1, tdt2 As Date
        Dim ErrorFound As Boolean

        tdt1 = pms.cdt1
        tdt2 = pms.cdt2


        Dim Obj As New PmsSmEssNet.PmsSmEssNet

        Dim MktDatenr As New Extra1
        Dim mkt2Datenr As New Extra1
        Dim SkSplit As String()
        Dim StackNo As Integer

        ' The branching matches the first handler: a new instance when NewWinFlag is positive,
        ' otherwise this form cleared and reused.
        If NewWinFlag > 0 Then

            MktDatenr = mkt2Datenr
            ' The flow is the same as the first handler; only the report routine,
            ' Sk_BillCollectionReport_250310_Main, differs.
            pms.retval2 = Obj.Sk_BillCollectionReport_250310_Main(MktDatenr, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            ' In the new-window case focus goes to the new instance's grid, and this form's grid
            ' is not touched.
            mkt2Datenr.MSHFlexGrid1.Focus()

        Else

            Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = Obj.Sk_BillCollectionReport_250310_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            MSHFlexGrid1.Focus()

        End If


        pms.DispStack = CType(pms.retval2.Item("1"), Object)

        frmint = CType(pms.retval2.Item("1"), Object)

        ' The header row index comes from item "1", so the returned stack must already have its
        ' header written into column 0.
        SkSplit = Split(pms.DispRecord(frmint, 0), "|PMS|")

        frmint = Val(SkSplit(2))

        tdt1 = pms.DispRecord(frmint, SkSplit(1))

        tdt2 = pms.DispRecord(frmint, SkSplit(1) + 1)

        pms.cdt1 = tdt1
        pms.cdt2 = tdt2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptsalesmanwisebillcolldetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebillcolldetail.Click
        ' Errors are suppressed, so a missing item "2" leaves pms.DispRecord with whatever it held
        ' before.
        On Error Resume Next
        Dim HoF1 As Object
        Dim HoF2 As Object

        Dim frmint As New Integer
        Dim tdt1, tdt2 As Date
        Dim ErrorFound As Boolean

        tdt1 = pms.cdt1
        tdt2 = pms.cdt2


        Dim Obj As New PmsSmEssNet.PmsSmEssNet

        Dim MktDatenr As New Extra1
        Dim mkt2Datenr As New Extra1
        Dim SkSplit As String()
        Dim StackNo As Integer

        If NewWinFlag > 0 Then

            MktDatenr = mkt2Datenr
            ' The flow is the same as the handlers above, using
            ' as_BillWiseCollectionReport_230911_Main.
            pms.retval2 = Obj.as_BillWiseCollectionReport_230911_Main(MktDatenr, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            mkt2Datenr.MSHFlexGrid1.Focus()

        Else

            Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = Obj.as_BillWiseCollectionReport_230911_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            ' Bounds come from HoF1, so a table with fewer rows than the previous one leaves the
            ' extra old rows in pms.DispRecord.
            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            MSHFlexGrid1.Focus()

        End If


        pms.DispStack = CType(pms.retval2.Item("1"), Object)

        frmint = CType(pms.retval2.Item("1"), Object)

        SkSplit = Split(pms.DispRecord(frmint, 0), "|PMS|")

        frmint = Val(SkSplit(2))

        ' The start date sits in the column named by the header and the end date in the column
        ' after it, both on the row named by the header.
        tdt1 = pms.DispRecord(frmint, SkSplit(1))

        tdt2 = pms.DispRecord(frmint, SkSplit(1) + 1)

        pms.cdt1 = tdt1
        pms.cdt2 = tdt2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptsalesmanwisebillpay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebillpay.Click
        ' Errors are suppressed; a header with fewer than three parts makes the index lookups
        ' fail, and the dates stay as read from pms.cdt1 and pms.cdt2.
        On Error Resume Next
        Dim HoF1 As Object
        Dim HoF2 As Object

        Dim frmint As New Integer
        Dim tdt1, tdt2 As Date
        Dim ErrorFound As Boolean

        tdt1 = pms.cdt1
        tdt2 = pms.cdt2


        Dim Obj As New PmsSmEssNet.PmsSmEssNet

        Dim MktDatenr As New Extra1
        Dim mkt2Datenr As New Extra1
        Dim SkSplit As String()
        Dim StackNo As Integer

        If NewWinFlag > 0 Then

            MktDatenr = mkt2Datenr
            ' The same pattern applies with Sk_HQRWiseSalesmanPayment_250310_Main as the report
            ' routine.
            pms.retval2 = Obj.Sk_HQRWiseSalesmanPayment_250310_Main(MktDatenr, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            mkt2Datenr.MSHFlexGrid1.Focus()

        Else

            ' This form is reset only in the same-window branch, after the NewWinFlag test.
            Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = Obj.Sk_HQRWiseSalesmanPayment_250310_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            MSHFlexGrid1.Focus()

        End If


        pms.DispStack = CType(pms.retval2.Item("1"), Object)

        frmint = CType(pms.retval2.Item("1"), Object)

        SkSplit = Split(pms.DispRecord(frmint, 0), "|PMS|")

        frmint = Val(SkSplit(2))

        ' Val on SkSplit(2) turns a non-numeric row part into 0, so the dates would then be read
        ' from row 0.
        tdt1 = pms.DispRecord(frmint, SkSplit(1))

        tdt2 = pms.DispRecord(frmint, SkSplit(1) + 1)

        pms.cdt1 = tdt1
        pms.cdt2 = tdt2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptsalesmanwisebycompiled_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebycompiled.Click
        ' Errors are suppressed, as in the other handlers.
        On Error Resume Next
        Dim HoF1 As Object
        Dim HoF2 As Object

        Dim frmint As New Integer
        Dim tdt1, tdt2 As Date
        Dim ErrorFound As Boolean

        tdt1 = pms.cdt1
        tdt2 = pms.cdt2


        Dim Obj As New PmsSmEssNet.PmsSmEssNet

        Dim MktDatenr As New Extra1
        Dim mkt2Datenr As New Extra1
        Dim SkSplit As String()
        Dim StackNo As Integer

        If NewWinFlag > 0 Then

            MktDatenr = mkt2Datenr
            ' The same pattern applies with ProductLedgerBySalesMan_Time_Main as the report
            ' routine.
            pms.retval2 = Obj.ProductLedgerBySalesMan_Time_Main(MktDatenr, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            mkt2Datenr.MSHFlexGrid1.Focus()

        Else

            Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = Obj.ProductLedgerBySalesMan_Time_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tdt1, tdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            HoF1 = CType(pms.retval2.Item("2"), Object)

            For aVariable1 As Object = LBound(HoF1, 1) To UBound(HoF1, 1)

                For aVariable2 As Object = LBound(HoF1, 2) To UBound(HoF1, 2)

                    pms.DispRecord(aVariable1, aVariable2) = HoF1(aVariable1, aVariable2)

                Next

            Next

            ' Focus returns to this form's grid only when the report was drawn here.
            MSHFlexGrid1.Focus()

        End If


        pms.DispStack = CType(pms.retval2.Item("1"), Object)

        frmint = CType(pms.retval2.Item("1"), Object)

        SkSplit = Split(pms.DispRecord(frmint, 0), "|PMS|")

        frmint = Val(SkSplit(2))

        ' The returned range becomes the shared pms.cdt1 and pms.cdt2, which the next report from
        ' any of these handlers starts from.
        tdt1 = pms.DispRecord(frmint, SkSplit(1))

        tdt2 = pms.DispRecord(frmint, SkSplit(1) + 1)

        pms.cdt1 = tdt1
        pms.cdt2 = tdt2

        ' The display board is refreshed last, after the shared stack and dates are updated.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
