' Menu handlers that run sales and stock reports through PmsEssReportNet.ReportEssNet and load the
' result into the shared DispRecord table. A handler either targets a new Form11New instance when
' NewWinFlag is above zero, or clears this form and hides Combo1 and Combo2. It then calls a
' report method with the connection string, the period cdt1 to cdt2, DispStack, DispRecord and
' LoginOperator. The result is keyed: entry "2" is a two-dimensional array copied cell by cell
' into DispRecord, and entry "1" is a row number stored in DispStack. That row's first cell holds
' a column number after a "|PMS|" marker, and the two cells from that column become the new cdt1
' and cdt2, so later handlers start from that period.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.OleDb
Imports System.Math


Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

#Region "Special rpt"

    ''' <summary>
    ''' Bill-wise party sale report; same flow as the other handlers, but it ends after updating the
    ''' period.
    ''' </summary>
    Public Sub mnurptsalepartybill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartybill.Click

        ' With Resume Next any failing statement is skipped and the next one runs, so a failed
        ' report call leaves retval2, which lives outside this handler, holding its previous value
        ' and that older result is copied again.
        On Error Resume Next

        Dim retarr As Object
        Dim i, j As Object
        Dim TempDate1, TempDate2 As Date
        ' Preloading with the current period means that if reading the dates back from DispRecord
        ' fails below, cdt1 and cdt2 are reassigned their own values and stay unchanged.
        TempDate1 = cdt1
        TempDate2 = cdt2

        Dim v As New PmsEssReportNet.ReportEssNet
        Dim uobj As New Form11New
        Dim uobj_fake As New Form11New

        ' uobj and uobj_fake end up as the same new form in this branch; otherwise this form is
        ' cleared and reused.
        If NewWinFlag > 0 Then
            uobj = uobj_fake
            ' The report receives the target form together with DispStack and DispRecord, and its
            ' keyed result is read through entries "1" and "2".
            retval2 = v.SaleReportBillParty_Main_Fast(uobj, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")

            ' Copies over the result array's own bounds in both dimensions; a cell outside
            ' DispRecord raises an error that Resume Next skips, so only that cell is lost.
            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call uobj_fake.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False

            Combo2.Visible = False

            retval2 = v.SaleReportBillParty_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call Me.MSHFlexGrid1.Focus()
        End If

        ' Entry "1" is both the stack value and the row that holds the period dates for this
        ' report.
        DispStack = retval2("1")
        Dim r As Integer = retval2("1")
        ' Example: if r is 3 and DispRecord(3, 0) is "x|PMS|5", tempstr(1) is "5", so the dates
        ' come from DispRecord(3, 5) and DispRecord(3, 6). With Option Strict Off, "5" + 1 is
        ' converted to the number 6.
        Dim tempstr As String() = Split(DispRecord(r, 0), "|PMS|")

        ' If the cell has no "|PMS|" marker, tempstr(1) is out of range, both reads are skipped
        ' and the period keeps its earlier value.
        TempDate1 = DispRecord(r, tempstr(1))
        TempDate2 = DispRecord(r, tempstr(1) + 1)

        ' Writing back the period lets the next report handler start from the dates this report
        ' left in DispRecord.
        cdt1 = TempDate1
        cdt2 = TempDate2

    End Sub

    ''' <summary>
    ''' Party-wise, group-wise sale report. It passes TempDate1 and TempDate2, which still equal
    ''' cdt1 and cdt2 at the call.
    ''' </summary>
    Public Sub mnurptsalepartygroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartygroup.Click

        On Error Resume Next ' Party wise group wise

        Dim retarr As Object
        Dim i, j As Object
        Dim TempDate1, TempDate2 As Date
        TempDate1 = cdt1
        TempDate2 = cdt2

        Dim V As New PmsEssReportNet.ReportEssNet
        Dim uobj As New Form11New
        Dim uobj_fake As New Form11New

        If NewWinFlag > 0 Then
            uobj = uobj_fake

            retval2 = V.as_GroupPartyWiseSaleReport_240911_Fast(uobj, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "")
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call uobj_fake.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False

            Combo2.Visible = False

            retval2 = V.as_GroupPartyWiseSaleReport_240911_Fast(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "")
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        Dim r As Integer = retval2("1")
        Dim tempstr As String() = Split(DispRecord(r, 0), "|PMS|")

        TempDate1 = DispRecord(r, tempstr(1))
        TempDate2 = DispRecord(r, tempstr(1) + 1)

        cdt1 = TempDate1
        cdt2 = TempDate2
        ' IIf evaluates both arguments and picks the form that received the report, so the display
        ' board setup is applied to the new form or to this one.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, uobj, Me), 0)
    End Sub

    ''' <summary>
    ''' Party and product sale analysis; the report method is chosen by the local flag before the
    ''' usual copy into DispRecord.
    ''' </summary>
    Public Sub mnurptsalepartyproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartyproduct.Click

        On Error Resume Next

        Dim retarr As Object
        Dim i, j As Object
        Dim TempDate1, TempDate2 As Date
        TempDate1 = cdt1
        TempDate2 = cdt2
        Dim flag As Object
        Dim v As New PmsEssReportNet.ReportEssNet
        Dim uobj As New Form11New
        Dim uobj_fake As New Form11New
        flag = 2
        If NewWinFlag > 0 Then

            uobj = uobj_fake
            If flag = 2 Then
                retval2 = v.AnalysisSalesPayment_Main(uobj, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = v.AnalysisSalesPayment_Main_org(uobj, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call uobj_fake.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False

            Combo2.Visible = False
            If flag = 2 Then
                retval2 = v.AnalysisSalesPayment_Main(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else

                retval2 = v.AnalysisSalesPayment_Main_org(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        Dim r As Integer = retval2("1")
        Dim tempstr As String() = Split(DispRecord(r, 0), "|PMS|")
        TempDate1 = DispRecord(r, tempstr(1))
        TempDate2 = DispRecord(r, tempstr(1) + 1)

        cdt1 = TempDate1
        cdt2 = TempDate2


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, uobj, Me), 0)
    End Sub

    ''' <summary>
    ''' Product-wise sale report, following the same target-form, copy and period read-back steps.
    ''' </summary>
    Public Sub mnurptsaleproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsaleproduct.Click

        On Error Resume Next

        Dim retarr As Object
        Dim i, j As Object
        Dim TempDate1, TempDate2 As Date
        TempDate1 = cdt1
        TempDate2 = cdt2

        Dim v As New PmsEssReportNet.ReportEssNet
        Dim uobj As New Form11New
        Dim uobj_fake As New Form11New

        If NewWinFlag > 0 Then

            uobj = uobj_fake

            ' Passes cdt1 and cdt2 directly; they are equal to TempDate1 and TempDate2 at this
            ' point.
            retval2 = v.ProductWiseSaleReport_Main_Fast(uobj, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call uobj_fake.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = v.ProductWiseSaleReport_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")


        Dim r As Integer = retval2("1")
        Dim tempstr As String() = Split(DispRecord(r, 0), "|PMS|")
        TempDate1 = DispRecord(r, tempstr(1))
        TempDate2 = DispRecord(r, tempstr(1) + 1)

        cdt1 = TempDate1
        cdt2 = TempDate2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, uobj, Me), 0)
    End Sub
#End Region

#Region "stock rpt"

    ''' <summary>
    ''' Clears the form and hides both combos, and makes no report call.
    ''' </summary>
    Public Sub mnurptsalesstockstatdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesstockstatdetail.Click

        On Error Resume Next


        Form11Clear()

        Combo1.Visible = False

        Combo2.Visible = False

    End Sub


    ''' <summary>
    ''' Short-list report over all products, run with the same period and shared DispStack and
    ''' DispRecord as the sale reports.
    ''' </summary>
    Public Sub mnurptshortall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptshortall.Click

        On Error Resume Next

        Dim retarr As Object
        Dim i, j As Object
        Dim TempDate1, TempDate2 As Date
        TempDate1 = cdt1
        TempDate2 = cdt2

        Dim V As New PmsEssReportNet.ReportEssNet
        Dim uobj As New Form11New
        Dim uobj_fake As New Form11New

        If NewWinFlag > 0 Then
            uobj = uobj_fake


            ' The new form is the target here, so DispRecord is filled while this form is left
            ' uncleared.
            retval2 = V.ShortListProdAll_Main_Fast(uobj, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call uobj_fake.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False

            Combo2.Visible = False

            retval2 = V.ShortListProdAll_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")

            For i = LBound(retarr, 1) To UBound(retarr, 1)
                For j = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(i, j) = retarr(i, j)
                Next
            Next i
            Call Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        Dim r As Integer = retval2("1")
        ' The period row is taken from entry "1" exactly as in the sale reports, so this report's
        ' result must carry the same "|PMS|" column marker.
        Dim tempstr As String() = Split(DispRecord(r, 0), "|PMS|")

        TempDate1 = DispRecord(r, tempstr(1))
        TempDate2 = DispRecord(r, tempstr(1) + 1)

        cdt1 = TempDate1
        cdt2 = TempDate2

        ' The display board setup runs last, after DispRecord and the period are updated.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, uobj, Me), 0)
    End Sub



#End Region

End Class
