' Menu handlers that run report routines from the PmsEssReportNet library and show the result in
' the MSHFlexGrid1 grid, plus grid drag handlers that move a column by drag and drop. The result
' goes into this form, or into a newly created Form11 when NewWinFlag is positive. Each report
' handler calls the report's _Main routine with the shared connection string, the date range
' cdt1/cdt2, DispStack and DispRecord. It then copies the returned record table into DispRecord
' and stores the returned row index in DispStack. Last, it reads that report's date range out of
' the record back into cdt1 and cdt2. These form-level variables are shared, so each run leaves
' the state the next report starts from.
Imports System.Data.OleDb
Imports pmsCommonNet
Imports Newtonsoft.Json
Imports PmsEssReportNet
Imports pmsEngToHinConverterNet
Imports PmsEssacNet
Imports PmsEssReport2Net
Imports PmsMGTReportNet
Imports PmsEssReportMNet
Imports PmsEssReportRNet
Imports pmsMarqueeNet
Imports DatenrV2
Imports PmsGstValidationDll
Imports PmsRmAppNet4V2
Imports PmsUserRightsNet4v2

Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Private Sub DailyProductReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DailyProductReportToolStripMenuItem.Click
        ' With On Error Resume Next, a failing step is skipped instead of raised. For this reason
        ' mcdt1 and mcdt2 start as copies of cdt1 and cdt2, so a failed date lookup below writes
        ' the old range back unchanged.
        On Error Resume Next
        Dim rcdstemp As Object
        Dim currindex As Object
        Dim colscnt As Object
        Dim tmpnodestr() As String
        Dim retvalindx As Integer
        Dim mcdt1 As Date
        Dim mcdt2 As Date

        mcdt1 = cdt1
        mcdt2 = cdt2

        Dim objPmsEssReportNet As New PmsEssReportNet.ReportEssNet
        Dim ff1 As New Form11
        Dim F11 As New Form11

        ' A positive NewWinFlag sends the report to a new Form11 instance, which ff1 and F11 both
        ' refer to. Otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            ff1 = F11
            ' The routine receives the current range cdt1 to cdt2 and the current DispStack and
            ' DispRecord. It returns a keyed result: item "2" is a two-dimensional record table
            ' and item "1" is the index of the row that describes this report.
            retval2 = objPmsEssReportNet.MR_DailyProductReport_Main(ff1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            rcdstemp = retval2("2")
            ' Copies the returned table cell by cell over the bounds of both its dimensions. Only
            ' the cells it covers are overwritten, so DispRecord must be at least that large in
            ' each dimension or the failing assignments are skipped.
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            ' Gives keyboard focus to the grid of the new form instead of this one.
            F11.MSHFlexGrid1.Focus()
        Else
            ' Clears the current display before this form is reused. The two combo boxes are
            ' hidden because this report does not use them.
            Form11Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPmsEssReportNet.MR_DailyProductReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Item "1" both becomes the new DispStack position and selects the row of DispRecord that
        ' holds this report's settings.
        DispStack = retval2("1")

        retvalindx = retval2("1")

        ' Column 0 of that row holds fields separated by "|PMS|". The second field is the column
        ' number where the start date is stored, and the column after it holds the end date. For
        ' example, if DispRecord(3, 0) were "x|PMS|5", the start date would come from
        ' DispRecord(3, 5) and the end date from DispRecord(3, 6).
        tmpnodestr = Split(DispRecord(retvalindx, 0), "|PMS|")

        mcdt1 = CDate(DispRecord(retvalindx, tmpnodestr(1)))

        ' tmpnodestr(1) + 1 depends on the field converting to a number. If the conversion or the
        ' date parse fails, the error is skipped and mcdt2 keeps its copy of cdt2.
        mcdt2 = CDate(DispRecord(retvalindx, tmpnodestr(1) + 1))

        ' Writing the dates back means the next report run from this form starts with the range
        ' read from the record.
        cdt1 = mcdt1
        cdt2 = mcdt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub


    ''' <summary>
    ''' Follows the same steps as the daily product report, but runs the quotation-without-order
    ''' report. Its routine takes an extra trailing argument, passed here as 0.
    ''' </summary>
    Private Sub QuotationWithoutSaleOrderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuotationWithoutSaleOrderToolStripMenuItem.Click
        On Error Resume Next
        Dim rcdstemp As Object
        Dim currindex As Object
        Dim colscnt As Object
        Dim tmpnodestr() As String
        Dim retvalindx As Integer
        Dim mcdt1 As Date
        Dim mcdt2 As Date

        mcdt1 = cdt1
        mcdt2 = cdt2

        Dim objPmsEssReportNet As New PmsEssReportNet.ReportEssNet
        Dim ff1 As New Form11
        Dim F11 As New Form11

        If NewWinFlag > 0 Then
            ff1 = F11
            retval2 = objPmsEssReportNet.MR_QuotationWithoutOrder_Main(ff1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            F11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            ' This form's own grid receives the report, after the clear and the combo boxes are
            ' hidden.
            retval2 = objPmsEssReportNet.MR_QuotationWithoutOrder_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        retvalindx = retval2("1")

        tmpnodestr = Split(DispRecord(retvalindx, 0), "|PMS|")

        mcdt1 = CDate(DispRecord(retvalindx, tmpnodestr(1)))

        mcdt2 = CDate(DispRecord(retvalindx, tmpnodestr(1) + 1))

        cdt1 = mcdt1
        cdt2 = mcdt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow for the challan report of dispatches without an order or quotation,
    ''' again with a trailing 0 argument.
    ''' </summary>
    Private Sub ChallanWithoutSaleOrderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChallanWithoutSaleOrderToolStripMenuItem.Click
        On Error Resume Next
        Dim rcdstemp As Object
        Dim currindex As Object
        Dim colscnt As Object
        Dim tmpnodestr() As String
        Dim retvalindx As Integer
        Dim mcdt1 As Date
        Dim mcdt2 As Date

        mcdt1 = cdt1
        mcdt2 = cdt2

        Dim objPmsEssReportNet As New PmsEssReportNet.ReportEssNet
        Dim ff1 As New Form11
        Dim F11 As New Form11

        If NewWinFlag > 0 Then
            ff1 = F11
            retval2 = objPmsEssReportNet.MR_PackWithoutOrderQuotation_Main(ff1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            F11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPmsEssReportNet.MR_PackWithoutOrderQuotation_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' As in the other handlers, item "1" is both the new stack position and the row index used
        ' to read back the date range.
        DispStack = retval2("1")

        retvalindx = retval2("1")

        tmpnodestr = Split(DispRecord(retvalindx, 0), "|PMS|")

        mcdt1 = CDate(DispRecord(retvalindx, tmpnodestr(1)))

        mcdt2 = CDate(DispRecord(retvalindx, tmpnodestr(1) + 1))

        cdt1 = mcdt1
        cdt2 = mcdt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow for sales made without an order or a quotation, with the trailing
    ''' argument 0.
    ''' </summary>
    Private Sub SaleWithoutOrderAndQuotationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleWithoutOrderAndQuotationToolStripMenuItem.Click
        On Error Resume Next
        Dim rcdstemp As Object
        Dim currindex As Object
        Dim colscnt As Object
        Dim tmpnodestr() As String
        Dim retvalindx As Integer
        Dim mcdt1 As Date
        Dim mcdt2 As Date

        mcdt1 = cdt1
        mcdt2 = cdt2

        Dim objPmsEssReportNet As New PmsEssReportNet.ReportEssNet
        Dim ff1 As New Form11
        Dim F11 As New Form11

        If NewWinFlag > 0 Then
            ff1 = F11
            retval2 = objPmsEssReportNet.MR_SaleWithoutOrderQuotation_Main(ff1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            F11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPmsEssReportNet.MR_SaleWithoutOrderQuotation_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        retvalindx = retval2("1")

        ' The same "|PMS|" layout is expected in column 0, with the date columns found through the
        ' second field.
        tmpnodestr = Split(DispRecord(retvalindx, 0), "|PMS|")

        mcdt1 = CDate(DispRecord(retvalindx, tmpnodestr(1)))

        mcdt2 = CDate(DispRecord(retvalindx, tmpnodestr(1) + 1))

        cdt1 = mcdt1
        cdt2 = mcdt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow for the quotation register report. The range it starts from is
    ''' whatever cdt1 and cdt2 hold after the previous report.
    ''' </summary>
    Private Sub QuotationRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuotationRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim rcdstemp As Object
        Dim currindex As Object
        Dim colscnt As Object
        Dim tmpnodestr() As String
        Dim retvalindx As Integer
        Dim mcdt1 As Date
        Dim mcdt2 As Date

        mcdt1 = cdt1
        mcdt2 = cdt2

        Dim objPmsEssReportNet As New PmsEssReportNet.ReportEssNet
        Dim ff1 As New Form11
        Dim F11 As New Form11

        If NewWinFlag > 0 Then
            ff1 = F11
            retval2 = objPmsEssReportNet.MR_QuotationRegister_Main(ff1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            F11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPmsEssReportNet.MR_QuotationRegister_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rcdstemp = retval2("2")
            For currindex = LBound(rcdstemp) To UBound(rcdstemp)
                For colscnt = LBound(rcdstemp, 2) To UBound(rcdstemp, 2)
                    DispRecord(currindex, colscnt) = rcdstemp(currindex, colscnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Replacing DispStack here moves the shared position to this report's row.
        DispStack = retval2("1")

        retvalindx = retval2("1")

        tmpnodestr = Split(DispRecord(retvalindx, 0), "|PMS|")

        mcdt1 = CDate(DispRecord(retvalindx, tmpnodestr(1)))

        mcdt2 = CDate(DispRecord(retvalindx, tmpnodestr(1) + 1))

        cdt1 = mcdt1
        cdt2 = mcdt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Sets the drop effect while data is dragged over the grid. Both branches assign the same
    ''' value, so the effect does not depend on whether the data offers format 1.
    ''' </summary>
    Private Sub MSHFlexGrid1_OLEDragOver(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragOverEvent) Handles MSHFlexGrid1.OLEDragOver
        On Error Resume Next
        If e.data.GetFormat(1) Then
            e.effect = -2147483647
        Else
            e.effect = -2147483647
        End If
    End Sub

    ''' <summary>
    ''' Moves the grid column whose index is held in intDragColumn to the position of the column
    ''' under the mouse at drop time. Errors such as an out-of-range index are skipped by On Error
    ''' Resume Next.
    ''' </summary>
    Private Sub MSHFlexGrid1_OLEDragDrop(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragDropEvent) Handles MSHFlexGrid1.OLEDragDrop
        On Error Resume Next
        MSHFlexGrid1.ColPosition(intDragColumn) = MSHFlexGrid1.MouseCol
    End Sub

End Class
