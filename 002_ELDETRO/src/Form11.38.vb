' Five menu handlers on Form11 each run one report from a PmsEssReportNet.ReportEssNet instance
' and load its result into shared display state. Each handler passes the current range cdt1/cdt2,
' the connection string, DispStack and DispRecord to its report method. The report goes either to
' a fresh Form11 when NewWinFlag is positive, or to this form after it is cleared. From the
' returned retval2, the handler copies a two-dimensional array under key "2" into DispRecord and
' stores key "1" in DispStack. It then reloads the date range from row DispStack of DispRecord and
' calls JK_SettingDisplayBoard.
Partial Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs K_Disp_ReportQUOTATIONB_main and loads its result into DispRecord and DispStack; the
    ''' four handlers below repeat exactly these steps with a different report method.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanbillquotation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanbillquotation.Click
        ' A failing statement is skipped and the handler carries on. So a failed report call or a
        ' missing key in retval2 leaves DispRecord, DispStack, cdt1 and cdt2 holding whatever the
        ' steps that did run left there.
        On Error Resume Next
        Dim aa, bb, cc As Object

        ' The report receives local copies of the shared range. cdt1 and cdt2 therefore change
        ' only through the read-back from DispRecord at the end, whatever the report call does to
        ' its date arguments.
        Dim cdt1Local As Date = cdt1
        Dim cdt2Local As Date = cdt2

        Dim cls As New PmsEssReportNet.ReportEssNet
        ' PForm starts as its own new instance but is replaced by NForm before use. In the
        ' new-window branch the report therefore writes into NForm, the same instance whose grid
        ' later gets focus.
        Dim PForm As New Form11
        Dim NForm As New Form11
        ' A positive NewWinFlag sends the report to a fresh Form11 and leaves this form's grid
        ' alone. Zero or negative clears this form and hides its two combo boxes before the report
        ' fills it.
        If NewWinFlag > 0 Then
            PForm = NForm
            retval2 = cls.K_Disp_ReportQUOTATIONB_main(PForm, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds a two-dimensional array. Each cell is copied into DispRecord at the
            ' same indices, using LBound/UBound of both dimensions, so cells outside those bounds
            ' keep their earlier content.
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            NForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = cls.K_Disp_ReportQUOTATIONB_main(Me, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" becomes the new DispStack and also selects the DispRecord row mm from which the
        ' date range is restored.
        DispStack = retval2("1")
        Dim mm As Integer = retval2("1")
        ' Column 0 of row mm is a "|PMS|"-delimited string whose second field is a column index.
        ' The start date sits in that column and the end date in the next one. For example, if the
        ' field is "4", cdt1 comes from DispRecord(mm, 4) and cdt2 from DispRecord(mm, 5).
        Dim X() As String = Split(DispRecord(mm, 0), "|PMS|")
        cdt1Local = DispRecord(mm, X(1))
        cdt2Local = DispRecord(mm, X(1) + 1)
        ' The shared range is overwritten only here, after the report has run. The next report
        ' opened from this form therefore starts from the range stored in row mm.
        cdt1 = cdt1Local
        cdt2 = cdt2Local
        ' The display board is refreshed for this form with 0 in both branches, including when the
        ' report went to a new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence as the handler above, with PackReportBillAll_Main as the report method.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanbillwise.Click
        On Error Resume Next
        Dim aa, bb, cc As Object

        Dim cdt1Local As Date = cdt1
        Dim cdt2Local As Date = cdt2

        Dim cls As New PmsEssReportNet.ReportEssNet
        Dim PForm As New Form11
        Dim NForm As New Form11
        If NewWinFlag > 0 Then
            PForm = NForm
            ' The new-window branch does not call Form11Clear or hide the combo boxes, because
            ' this form's own grid is not the target.
            retval2 = cls.PackReportBillAll_Main(PForm, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            NForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = cls.PackReportBillAll_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim mm As Integer = retval2("1")
        Dim X() As String = Split(DispRecord(mm, 0), "|PMS|")
        ' X(1) is text. Adding 1 makes Visual Basic convert it to a number, so a field of "7"
        ' reads the dates from columns 7 and 8.
        cdt1Local = DispRecord(mm, X(1))
        cdt2Local = DispRecord(mm, X(1) + 1)
        cdt1 = cdt1Local
        cdt2 = cdt2Local
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, with ProductWisePackReportHeadQtr_MAIN as the report method.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanheadqtrproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanheadqtrproduct.Click
        On Error Resume Next
        Dim aa, bb, cc As Object

        Dim cdt1Local As Date = cdt1
        Dim cdt2Local As Date = cdt2

        Dim cls As New PmsEssReportNet.ReportEssNet
        Dim PForm As New Form11
        Dim NForm As New Form11
        If NewWinFlag > 0 Then
            PForm = NForm
            retval2 = cls.ProductWisePackReportHeadQtr_MAIN(PForm, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            NForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = cls.ProductWisePackReportHeadQtr_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' DispStack is assigned after the copy loops in both branches, so the row index it names
        ' refers to the freshly copied DispRecord contents.
        DispStack = retval2("1")
        Dim mm As Integer = retval2("1")
        Dim X() As String = Split(DispRecord(mm, 0), "|PMS|")
        cdt1Local = DispRecord(mm, X(1))
        cdt2Local = DispRecord(mm, X(1) + 1)
        cdt1 = cdt1Local
        cdt2 = cdt2Local
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, with ProductWisePackReport_MAIN as the report method.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanproduct.Click
        On Error Resume Next
        Dim aa, bb, cc As Object

        Dim cdt1Local As Date = cdt1
        Dim cdt2Local As Date = cdt2

        Dim cls As New PmsEssReportNet.ReportEssNet
        Dim PForm As New Form11
        Dim NForm As New Form11
        If NewWinFlag > 0 Then
            PForm = NForm
            retval2 = cls.ProductWisePackReport_MAIN(PForm, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            NForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' In this branch the report method receives Me, so it writes into this form's grid,
            ' which was cleared just above.
            retval2 = cls.ProductWisePackReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim mm As Integer = retval2("1")
        Dim X() As String = Split(DispRecord(mm, 0), "|PMS|")
        cdt1Local = DispRecord(mm, X(1))
        cdt2Local = DispRecord(mm, X(1) + 1)
        cdt1 = cdt1Local
        cdt2 = cdt2Local
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, with K_Disp_ReportQUOTATIONP_main as the report method.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanproductquotation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanproductquotation.Click
        On Error Resume Next
        Dim aa, bb, cc As Object

        Dim cdt1Local As Date = cdt1
        Dim cdt2Local As Date = cdt2

        Dim cls As New PmsEssReportNet.ReportEssNet
        Dim PForm As New Form11
        Dim NForm As New Form11
        If NewWinFlag > 0 Then
            PForm = NForm
            retval2 = cls.K_Disp_ReportQUOTATIONP_main(PForm, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            NForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = cls.K_Disp_ReportQUOTATIONP_main(Me, ADOStrcnn, UseReportDateUniv, cdt1Local, cdt2Local, DispStack, DispRecord, LoginOperator, "", "", 0)
            aa = retval2("2")
            For bb = LBound(aa) To UBound(aa)
                For cc = LBound(aa, 2) To UBound(aa, 2)
                    DispRecord(bb, cc) = aa(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ' mm is the Integer form of key "1" and indexes the first dimension of DispRecord for the
        ' date lookup below.
        Dim mm As Integer = retval2("1")
        Dim X() As String = Split(DispRecord(mm, 0), "|PMS|")
        cdt1Local = DispRecord(mm, X(1))
        cdt2Local = DispRecord(mm, X(1) + 1)
        cdt1 = cdt1Local
        cdt2 = cdt2Local
        ' JK_SettingDisplayBoard is called last, after DispStack, cdt1 and cdt2 have all been set.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
