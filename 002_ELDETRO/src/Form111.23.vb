' Six menu handlers each run one sales-versus-target report through a new PmsMGTReportNet4 object.
' Each passes the date range held in CDT1/CDT2, the connection string, dispstack and DispRecord.
' When NewWinFlag is positive the report is drawn into a new Form111 instance; otherwise this form
' is cleared and reused. Afterwards the handler takes the new stack position from key "1" of the
' returned value and, in five handlers, copies the array at key "2" into DispRecord. It then reads
' the date range stored in that position's record back into CDT1/CDT2 and calls
' JK_SettingDisplayBoard on this form.
Option Strict Off
Option Explicit On
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the area-wise sale-versus-target report and shows it either in a new window or in this
    ''' form, depending on NewWinFlag.
    ''' </summary>
    Public Sub mnuterrtargetachivearea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachivearea.Click
        ' Any failure is skipped and the next statement runs. If a date cell cannot be read, for
        ' example, repdate1 keeps the CDT1 value it started with, so CDT1 is written back
        ' unchanged.
        On Error Resume Next
        'Start
        Dim CheckArray As Object
        Dim i, j As Object
        Dim repdate1 As Date
        Dim repdate2 As Date
        ' The shared range is copied into locals, which are handed to the report call and later
        ' overwritten from the record it produces.
        repdate1 = CDT1
        repdate2 = CDT2
        Dim OBJSK As New PmsMGTReportNet4.PmsMGTReportNet4
        ' Both new instances are created on every click, but only the NewWinFlag branch uses them.
        Dim frm111 As New Form111
        Dim fbb As New Form111
        If NewWinFlag > 0 Then
            ' After this assignment frm111 and fbb refer to the same new form, so the report drawn
            ' into frm111 is the one whose grid gets focus below.
            frm111 = fbb
            ' The two empty strings and the 0 are passed as literals here and in every handler.
            retval2 = OBJSK.SK_AreaWiseSalevsTarget_MAIN(frm111, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds a two-dimensional array. Each cell is copied into DispRecord at the
            ' same indexes, so DispRecord must span at least those bounds. If CheckArray is (0 To
            ' 3, 0 To 5), 24 cells are written, and cells outside that block keep their earlier
            ' values.
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            fbb.MSHFlexGrid1.Focus()
        Else
            ' This form is reset before the report is drawn into it, and Combo1/Combo2 are hidden
            ' for this report.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJSK.SK_AreaWiseSalevsTarget_MAIN(Me, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" gives the index of the record for the report just run. It becomes the current
        ' stack position and the DispRecord row read below.
        dispstack = retval2("1")
        Dim J4() As String
        Dim J2 As Integer
        J2 = retval2("1")
        ' Column 0 of that row holds text joined with "|PMS|". The second piece is the column
        ' where the start date sits, and the end date is in the next column. If DispRecord(3, 0)
        ' is "x|PMS|7", then J4(1) is "7", the start comes from DispRecord(3, 7), and "7" + 1
        ' becomes 8 under Option Strict Off, so the end comes from DispRecord(3, 8).
        J4 = Split(DispRecord(J2, 0), "|PMS|", , vbBinaryCompare)
        repdate1 = DispRecord(J2, J4(1))
        repdate2 = DispRecord(J2, J4(1) + 1)
        ' Storing the range read from the record makes the next report start from the range of the
        ' report now shown.
        CDT1 = repdate1
        CDT2 = repdate2 'End of Change as on 03012019  for Same date range
        ' This call always receives this form, even when the report went to the new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	''' <summary>
	''' Follows the same flow with SK_SalevsTargetHQRWise_MAIN, but it reads no key "2" array, so
	''' DispRecord is changed only through the report call itself.
	''' </summary>
	Public Sub mnuterrtargetachivehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachivehead.Click
        On Error Resume Next
        'Start
        Dim repdate1 As Date
        Dim repdate2 As Date
        repdate1 = CDT1
        repdate2 = CDT2
        Dim OBJSK As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111 As New Form111
        Dim fbb As New Form111
        If NewWinFlag > 0 Then
            frm111 = fbb
            ' Unlike the other handlers, the return value is used only for key "1" below.
            retval2 = OBJSK.SK_SalevsTargetHQRWise_MAIN(frm111, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            fbb.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJSK.SK_SalevsTargetHQRWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim J4() As String
        Dim J2 As Integer
        J2 = retval2("1")
        ' The date lookup here depends on the report call having filled row J2 of DispRecord,
        ' because nothing in this handler writes to it.
        J4 = Split(DispRecord(J2, 0), "|PMS|", , vbBinaryCompare)
        repdate1 = DispRecord(J2, J4(1))
        repdate2 = DispRecord(J2, J4(1) + 1)
        CDT1 = repdate1
        CDT2 = repdate2 'End of Change as on 03012019  for Same date range
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	''' <summary>
	''' Same flow as the area handler, using SK_StateWiseSaleVsTarget_MAIN for the state-wise
	''' report.
	''' </summary>
	Public Sub mnuterrtargetachivestate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachivestate.Click
        On Error Resume Next
        'Start
        Dim CheckArray As Object
        Dim i, j As Object
        Dim repdate1 As Date
        Dim repdate2 As Date
        repdate1 = CDT1
        repdate2 = CDT2
        Dim OBJSK As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111 As New Form111
        Dim fbb As New Form111
        If NewWinFlag > 0 Then
            frm111 = fbb
            retval2 = OBJSK.SK_StateWiseSaleVsTarget_MAIN(frm111, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' The copied array sets DispRecord before the split below reads row J2 from it.
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            fbb.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJSK.SK_StateWiseSaleVsTarget_MAIN(Me, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim J4() As String
        Dim J2 As Integer
        J2 = retval2("1")
        J4 = Split(DispRecord(J2, 0), "|PMS|", , vbBinaryCompare)
        repdate1 = DispRecord(J2, J4(1))
        repdate2 = DispRecord(J2, J4(1) + 1)
        CDT1 = repdate1
        CDT2 = repdate2 'End of Change as on 03012019  for Same date range
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	''' <summary>
	''' Same flow as the area handler, using SK_TargetAreaReport_main.
	''' </summary>
	Public Sub mnuterrtargetarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetarea.Click
        On Error Resume Next
        'Start
        Dim CheckArray As Object
        Dim i, j As Object
        Dim repdate1 As Date
        Dim repdate2 As Date
        repdate1 = CDT1
        repdate2 = CDT2
        Dim OBJSK As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111 As New Form111
        Dim fbb As New Form111
        If NewWinFlag > 0 Then
            frm111 = fbb
            ' The report is drawn into the new instance, while the date lookup after the branch
            ' still works on the shared DispRecord.
            retval2 = OBJSK.SK_TargetAreaReport_main(frm111, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            fbb.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJSK.SK_TargetAreaReport_main(Me, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim J4() As String
        Dim J2 As Integer
        J2 = retval2("1")
        J4 = Split(DispRecord(J2, 0), "|PMS|", , vbBinaryCompare)
        repdate1 = DispRecord(J2, J4(1))
        repdate2 = DispRecord(J2, J4(1) + 1)
        CDT1 = repdate1
        CDT2 = repdate2 'End of Change as on 03012019  for Same date range
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	''' <summary>
	''' Same flow as the area handler, using SK_TargetHQRReport_main.
	''' </summary>
	Public Sub mnuterrtargethqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargethqtr.Click
        On Error Resume Next
        'Start
        Dim CheckArray As Object
        Dim i, j As Object
        Dim repdate1 As Date
        Dim repdate2 As Date
        repdate1 = CDT1
        repdate2 = CDT2
        Dim OBJSK As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111 As New Form111
        Dim fbb As New Form111
        If NewWinFlag > 0 Then
            frm111 = fbb
            ' Arguments match the other handlers, so only the report method differs between these
            ' menu items.
            retval2 = OBJSK.SK_TargetHQRReport_main(frm111, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            fbb.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJSK.SK_TargetHQRReport_main(Me, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim J4() As String
        Dim J2 As Integer
        J2 = retval2("1")
        J4 = Split(DispRecord(J2, 0), "|PMS|", , vbBinaryCompare)
        repdate1 = DispRecord(J2, J4(1))
        repdate2 = DispRecord(J2, J4(1) + 1)
        CDT1 = repdate1
        CDT2 = repdate2 'End of Change as on 03012019  for Same date range
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	''' <summary>
	''' Same flow as the area handler, using SK_TargetHQRReportMonthwise_main.
	''' </summary>
	Public Sub mnuterrtargethqtrdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargethqtrdetail.Click
        On Error Resume Next
        'Start
        Dim CheckArray As Object
        Dim i, j As Object
        Dim repdate1 As Date
        Dim repdate2 As Date
        repdate1 = CDT1
        repdate2 = CDT2
        Dim OBJSK As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111 As New Form111
        Dim fbb As New Form111
        If NewWinFlag > 0 Then
            frm111 = fbb
            ' Whatever the report's shape, the copy loop takes its bounds from CheckArray itself,
            ' not from DispRecord.
            retval2 = OBJSK.SK_TargetHQRReportMonthwise_main(frm111, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            fbb.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJSK.SK_TargetHQRReportMonthwise_main(Me, ADOStrcnn, UseReportDateUniv, repdate1, repdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            CheckArray = retval2("2")
            For i = LBound(CheckArray, 1) To UBound(CheckArray, 1)
                For j = LBound(CheckArray, 2) To UBound(CheckArray, 2)
                    DispRecord(i, j) = CheckArray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim J4() As String
        Dim J2 As Integer
        J2 = retval2("1")
        J4 = Split(DispRecord(J2, 0), "|PMS|", , vbBinaryCompare)
        ' The range read here becomes CDT1/CDT2, so the next report from any of these menu items
        ' uses it.
        repdate1 = DispRecord(J2, J4(1))
        repdate2 = DispRecord(J2, J4(1) + 1)
        CDT1 = repdate1
        CDT2 = repdate2 'End of Change as on 03012019  for Same date range
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
