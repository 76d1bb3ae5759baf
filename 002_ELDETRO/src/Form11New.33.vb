' Five menu handlers each run one pack-challan or quotation report through the
' PmsEssReportNet.ReportEssNet engine and show the result in the form's grid. Each one first picks
' where to draw. When NewWinFlag is positive it uses a newly opened window; otherwise it clears
' this form and reuses it. It then calls the engine with the shared cdt1/cdt2 range and the shared
' DispStack and DispRecord buffers, copies the returned table into DispRecord, and focuses the
' grid. Finally it reads the report's own start and end dates back out of DispRecord into cdt1 and
' cdt2, so the next report opens with that range.
Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form


#Region "   Bill Wise Sale Bill by Copy Pack Challan Quotation"

    ''' <summary>
    ''' Bill-wise quotation report, produced by K_Disp_ReportQUOTATIONB_main.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanbillquotation_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopypackchallanbillquotation.Click
        ' A failing statement is skipped rather than raised, so a missing result key or a bad
        ' index leaves that statement's targets unchanged and the handler carries on.
        On Error Resume Next

        Dim NewList, Element, subElement As Object
        ' These are local copies of the shared range; they are written back to cdt1 and cdt2 only
        ' at the end, after the report has supplied its own dates.
        Dim InDate1 As Date = cdt1
        Dim InDate2 As Date = cdt2
        Dim TitleRow() As String

        Dim PR1 As PmsEssReportNet.ReportEssNet
        PR1 = New PmsEssReportNet.ReportEssNet

        Dim frm11 As New Form11New

        Dim Ifo As Integer
        If NewWinFlag > 0 Then
            ' Form11NewOP opens a separate window and exposes it through ObjwinForm, which
            ' replaces the Form11New created in the declaration.
            Call Form11NewOP()
            frm11 = ObjwinForm
            ' The engine gets the target form to draw into, the connection string, the report-date
            ' setting, the range and the shared display buffers. The two empty strings and the
            ' trailing 0 are the same in every handler here.
            retval2 = PR1.K_Disp_ReportQUOTATIONB_main(frm11, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds the report as a two-dimensional table, and key "1" holds the index of
            ' the row read after the branch.
            NewList = retval2("2")
            ' Cells are copied one by one at the same row and column indices, so DispRecord must
            ' already span at least the bounds of NewList in both dimensions.
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            frm11.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form means clearing its previous contents and hiding both combo boxes
            ' before the report is drawn into Me.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PR1.K_Disp_ReportQUOTATIONB_main(Me, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            MSHFlexGrid1.Focus()
        End If

        ' DispStack and Ifo both take the row index returned under key "1".
        DispStack = retval2("1")

        Ifo = retval2("1")
        ' The first cell of that row holds text separated by "|PMS|". Its second piece is the
        ' column number of the report's start date, and the end date sits in the next column.
        TitleRow = Split(DispRecord(Ifo, 0), "|PMS|")
        ' Example: a first cell of "Title|PMS|5" gives TitleRow(1) = "5", so InDate1 comes from
        ' column 5 and InDate2 from column 6, because the string is converted to a number before
        ' the addition. If the marker is absent, TitleRow(1) fails, the line is skipped, and the
        ' date keeps its starting value.
        InDate1 = DispRecord(Ifo, TitleRow(1))
        InDate2 = DispRecord(Ifo, TitleRow(1) + 1)

        cdt1 = InDate1
        cdt2 = InDate2
        ' IIf evaluates both arguments but passes frm11 only when a new window was opened;
        ' otherwise it passes this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11, Me), 0)

    End Sub


#End Region


#Region "   Bill Wise Sale Bill by Copy Pack Challan Bill Date Wise"

    ''' <summary>
    ''' Bill-date-wise pack report through PackReportBillAll_Main, with the same target choice, copy
    ''' step and date read-back as the quotation handler above.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanbillwise_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopypackchallanbillwise.Click
        On Error Resume Next

        Dim NewList, Element, subElement As Object
        Dim InDate1 As Date = cdt1
        Dim InDate2 As Date = cdt2
        Dim TitleRow() As String

        Dim PR1 As PmsEssReportNet.ReportEssNet
        PR1 = New PmsEssReportNet.ReportEssNet

        Dim frm11 As New Form11New
        Dim Ifo As Integer
        If NewWinFlag > 0 Then
            Call Form11NewOP()
            frm11 = ObjwinForm

            ' In this branch the grid focused afterwards belongs to the new window, not to this
            ' form.
            retval2 = PR1.PackReportBillAll_Main(frm11, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            frm11.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Me is passed as the target, so the cleared form is the one that receives the report.
            retval2 = PR1.PackReportBillAll_Main(Me, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2("1")

        Ifo = retval2("1")
        TitleRow = Split(DispRecord(Ifo, 0), "|PMS|")
        ' Reading the dates back here makes the range the report actually shows, rather than the
        ' range the handler started with, the default for the next menu choice.
        InDate1 = DispRecord(Ifo, TitleRow(1))
        InDate2 = DispRecord(Ifo, TitleRow(1) + 1)

        cdt1 = InDate1
        cdt2 = InDate2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11, Me), 0)

    End Sub


#End Region

#Region "   Sale Bill by Copy Pack Challan Head Qtr Product Wise"

    ''' <summary>
    ''' Head-quarter product-wise pack report, built by ProductWisePackReportHeadQtr_MAIN.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanheadqtrproduct_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopypackchallanheadqtrproduct.Click
        On Error Resume Next
        Dim NewList, Element, subElement As Object
        Dim InDate1 As Date = cdt1
        Dim InDate2 As Date = cdt2
        Dim TitleRow() As String

        Dim PR1 As PmsEssReportNet.ReportEssNet
        PR1 = New PmsEssReportNet.ReportEssNet

        Dim frm11 As New Form11New
        Dim Ifo As Integer
        If NewWinFlag > 0 Then
            Call Form11NewOP()
            frm11 = ObjwinForm

            ' The engine call is identical to the other handlers apart from the method name, so
            ' any change to its argument list must be repeated in each handler.
            retval2 = PR1.ProductWisePackReportHeadQtr_MAIN(frm11, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            frm11.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PR1.ProductWisePackReportHeadQtr_MAIN(Me, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            MSHFlexGrid1.Focus()
        End If

        ' The row index must be kept in DispStack before the title row is read, since both lines
        ' rely on the same key "1" value.
        DispStack = retval2("1")

        Ifo = retval2("1")
        TitleRow = Split(DispRecord(Ifo, 0), "|PMS|")
        InDate1 = DispRecord(Ifo, TitleRow(1))
        InDate2 = DispRecord(Ifo, TitleRow(1) + 1)

        cdt1 = InDate1
        cdt2 = InDate2
        ' The display board is set up only after cdt1 and cdt2 are updated, so it sees the
        ' report's own range.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11, Me), 0)

    End Sub
#End Region

#Region "   Prr Product Wise Pack Report"

    ''' <summary>
    ''' Product-wise pack report through ProductWisePackReport_MAIN.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanproduct_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopypackchallanproduct.Click
        On Error Resume Next
        Dim NewList, Element, subElement As Object
        Dim InDate1 As Date = cdt1
        Dim InDate2 As Date = cdt2
        Dim TitleRow() As String

        Dim PR1 As PmsEssReportNet.ReportEssNet
        PR1 = New PmsEssReportNet.ReportEssNet

        Dim frm11 As New Form11New
        Dim Ifo As Integer
        If NewWinFlag > 0 Then
            Call Form11NewOP()
            frm11 = ObjwinForm

            retval2 = PR1.ProductWisePackReport_MAIN(frm11, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            frm11.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The same shared buffers are passed whichever form is the target, so opening a new
            ' window still overwrites the data held for this form.
            retval2 = PR1.ProductWisePackReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        Ifo = retval2("1")
        TitleRow = Split(DispRecord(Ifo, 0), "|PMS|")
        ' A non-numeric second piece makes this conversion fail as well, and the skipped
        ' assignment leaves the earlier range in place.
        InDate1 = DispRecord(Ifo, TitleRow(1))
        InDate2 = DispRecord(Ifo, TitleRow(1) + 1)

        cdt1 = InDate1
        cdt2 = InDate2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11, Me), 0)

    End Sub

#End Region

#Region "   Sale Bill by Copy Pack Challan P Quotation"

    ''' <summary>
    ''' Product quotation report, produced by K_Disp_ReportQUOTATIONP_main.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanproductquotation_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopypackchallanproductquotation.Click
        On Error Resume Next
        Dim NewList, Element, subElement As Object
        Dim InDate1 As Date = cdt1
        Dim InDate2 As Date = cdt2
        Dim TitleRow() As String

        Dim PR1 As PmsEssReportNet.ReportEssNet
        PR1 = New PmsEssReportNet.ReportEssNet

        Dim frm11 As New Form11New
        Dim Ifo As Integer
        If NewWinFlag > 0 Then
            Call Form11NewOP()
            frm11 = ObjwinForm
            retval2 = PR1.K_Disp_ReportQUOTATIONP_main(frm11, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            frm11.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Like every handler here, the result is stored in retval2, which the form shares, so
            ' the last report run decides what key "1" and key "2" hold.
            retval2 = PR1.K_Disp_ReportQUOTATIONP_main(Me, ADOStrcnn, UseReportDateUniv, InDate1, InDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            NewList = retval2("2")
            For Element = LBound(NewList) To UBound(NewList)
                For subElement = LBound(NewList, 2) To UBound(NewList, 2)
                    DispRecord(Element, subElement) = NewList(Element, subElement)
                Next subElement
            Next Element
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        Ifo = retval2("1")
        TitleRow = Split(DispRecord(Ifo, 0), "|PMS|")
        InDate1 = DispRecord(Ifo, TitleRow(1))
        InDate2 = DispRecord(Ifo, TitleRow(1) + 1)

        cdt1 = InDate1
        cdt2 = InDate2
        ' A zero second argument is passed in every handler here when setting up the display
        ' board.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11, Me), 0)

    End Sub


#End Region

End Class
