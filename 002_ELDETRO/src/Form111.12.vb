' Five menu handlers on Form111 each run one report method of a PmsMGTReportNet4 object, and all
' of them share one flow. The stored range in pms.cdt1 and pms.cdt2 is passed to the report, which
' returns a keyed result in pms.retval2. The array under "2" is copied cell by cell into
' pms.DispRecord, and the value under "1" names the row that holds the next range. That range is
' written back to pms.cdt1 and pms.cdt2, so each report starts from the range the previous one
' left, and JK_SettingDisplayBoard(Me, 0) runs last. When NewWinFlag is above zero the report goes
' to a fresh Form111 and this form is not cleared.
Option Strict Off
Option Explicit On
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form
	'To be used for opening the form in a new window

    Public Sub mnumonthlyarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyarea.Click
        ' With Resume Next, a failing statement is skipped and the handler carries on; for
        ' example, if the row text has no "|PMS|" separator, reading informationstring(1) fails,
        ' cdt1 and cdt2 keep the values read from pms, and those same values are stored back
        ' unchanged.
        On Error Resume Next
        Dim DateRangeArray As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As New Form111
        Dim frm1 As New Form111
        Dim i As Object
        Dim j As Object
        Dim j1 As Object
        ' Working copies of the shared range; they are passed to the report and later replaced
        ' from the returned row.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        If NewWinFlag > 0 Then
            ' frm now refers to the same instance as frm1, so the form the report fills is the one
            ' whose grid gets focus below; the Form111 first created for frm is dropped.
            frm = frm1
            ' The report receives the connection string, the range, dispstack and the current
            ' DispRecord, and its result is read by the keys "1" and "2".
            pms.retval2 = obj.CompProductWiseSaleReportArea_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DateRangeArray = pms.retval2("2")
            ' Every cell of the returned two-dimensional array is copied to the same row and
            ' column of pms.DispRecord, using the array's own bounds on both dimensions; this copy
            ' must finish before the row lookup below reads DispRecord.
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j) = DateRangeArray(i, j)
                Next
            Next
            frm1.MSHFlexGrid1.Focus()

        Else
            ' Only this branch clears the form through pms.Form111Clear and hides both combo
            ' boxes, because here the report is drawn onto Me rather than onto a new window.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.CompProductWiseSaleReportArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DateRangeArray = pms.retval2("2")

            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j1 = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j1) = DateRangeArray(i, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same key "1" sets both dispstack, which the next report call receives, and parr, the
        ' DispRecord row read below.
        dispstack = pms.retval2("1")
        Dim parr As Integer
        Dim informationstring() As String

        parr = pms.retval2("1")
        ' Column 0 of that row holds text split on "|PMS|", and its second piece is a column
        ' number. If it reads "x|PMS|4", cdt1 comes from column 4 and cdt2 from column 5, because
        ' with Option Strict Off the string "4" plus 1 is converted and added as a number.
        informationstring = Split(pms.DispRecord(parr, 0), "|PMS|")
        cdt1 = pms.DispRecord(parr, informationstring(1))
        cdt2 = pms.DispRecord(parr, informationstring(1) + 1)

        ' Writing the range back to pms makes it the starting range for whichever report handler
        ' runs next.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The display board refresh runs on Me in both branches, even when the report went to a
        ' new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow as mnumonthlyarea_Click, calling CompProductWiseSaleReportDistrict_mAIN; the
    ''' new-window branch fills frm1, and the other branch clears and fills this form.
    ''' </summary>
    Public Sub mnumonthlyhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyhead.Click
        On Error Resume Next
        Dim DateRangeArray As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As New Form111
        Dim frm1 As New Form111
        Dim i As Object
        Dim j As Object
        Dim j1 As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        If NewWinFlag > 0 Then
            frm = frm1
            pms.retval2 = obj.CompProductWiseSaleReportDistrict_mAIN(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DateRangeArray = pms.retval2("2")
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j) = DateRangeArray(i, j)
                Next
            Next
            frm1.MSHFlexGrid1.Focus()

        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.CompProductWiseSaleReportDistrict_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DateRangeArray = pms.retval2("2")

            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j1 = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j1) = DateRangeArray(i, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim parr As Integer
        Dim informationstring() As String

        ' Row number and column text are read the same way as in the area handler, so the district
        ' result must follow the same "|PMS|" layout in column 0.
        parr = pms.retval2("1")
        informationstring = Split(pms.DispRecord(parr, 0), "|PMS|")
        cdt1 = pms.DispRecord(parr, informationstring(1))
        cdt2 = pms.DispRecord(parr, informationstring(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow, using CompProductWiseSaleReportState_Main for the report.
    ''' </summary>
    Public Sub mnumonthlystate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlystate.Click
        On Error Resume Next
        Dim DateRangeArray As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As New Form111
        Dim frm1 As New Form111
        Dim i As Object
        Dim j As Object
        Dim j1 As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        If NewWinFlag > 0 Then
            frm = frm1
            pms.retval2 = obj.CompProductWiseSaleReportState_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DateRangeArray = pms.retval2("2")
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j) = DateRangeArray(i, j)
                Next
            Next
            frm1.MSHFlexGrid1.Focus()

        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.CompProductWiseSaleReportState_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DateRangeArray = pms.retval2("2")

            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j1 = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j1) = DateRangeArray(i, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim parr As Integer
        Dim informationstring() As String

        parr = pms.retval2("1")
        informationstring = Split(pms.DispRecord(parr, 0), "|PMS|")
        ' If the column number points past the last column of DispRecord, the lookup fails and is
        ' skipped, and the earlier date stays in cdt1 or cdt2.
        cdt1 = pms.DispRecord(parr, informationstring(1))
        cdt2 = pms.DispRecord(parr, informationstring(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow with ProductLedgerByInvoice_main; the copy loops rely on its result holding a
    ''' two-dimensional array under key "2".
    ''' </summary>
    Public Sub mnuproductledbyinvall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuproductledbyinvall.Click
        On Error Resume Next
        Dim DateRangeArray As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As New Form111
        Dim frm1 As New Form111
        Dim i As Object
        Dim j As Object
        Dim j1 As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        If NewWinFlag > 0 Then
            frm = frm1
            pms.retval2 = obj.ProductLedgerByInvoice_main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DateRangeArray = pms.retval2("2")
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j) = DateRangeArray(i, j)
                Next
            Next
            frm1.MSHFlexGrid1.Focus()

        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.ProductLedgerByInvoice_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DateRangeArray = pms.retval2("2")
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j1 = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j1) = DateRangeArray(i, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim parr As Integer
        Dim informationstring() As String
        parr = pms.retval2("1")
        informationstring = Split(pms.DispRecord(parr, 0), "|PMS|")
        cdt1 = pms.DispRecord(parr, informationstring(1))
        cdt2 = pms.DispRecord(parr, informationstring(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow with ProductLedgerByInvoiceArea_MAIN.
    ''' </summary>
    Public Sub mnuproductledbyinvarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuproductledbyinvarea.Click
        On Error Resume Next
        Dim DateRangeArray As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As New Form111
        Dim frm1 As New Form111
        Dim i As Object
        Dim j As Object
        Dim j1 As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        If NewWinFlag > 0 Then
            frm = frm1
            pms.retval2 = obj.ProductLedgerByInvoiceArea_MAIN(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DateRangeArray = pms.retval2("2")
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j) = DateRangeArray(i, j)
                Next
            Next
            frm1.MSHFlexGrid1.Focus()

        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.ProductLedgerByInvoiceArea_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DateRangeArray = pms.retval2("2")
            For i = LBound(DateRangeArray, 1) To UBound(DateRangeArray, 1)
                For j1 = LBound(DateRangeArray, 2) To UBound(DateRangeArray, 2)
                    pms.DispRecord(i, j1) = DateRangeArray(i, j1)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim parr As Integer
        Dim informationstring() As String
        ' parr is an Integer, so the value under "1" is converted to a whole row number before
        ' DispRecord is indexed.
        parr = pms.retval2("1")
        informationstring = Split(pms.DispRecord(parr, 0), "|PMS|")
        cdt1 = pms.DispRecord(parr, informationstring(1))
        cdt2 = pms.DispRecord(parr, informationstring(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
