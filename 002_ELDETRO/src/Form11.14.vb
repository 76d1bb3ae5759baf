' Runs five company, party and stock profit reports through the ReportEssNet class, and fills a
' customer picker from an account table. Each report handler takes the shared range from cdt1 and
' cdt2 and passes it to one report method, along with the connection string, DispStack and
' DispRecord. It then copies the returned grid array (key "2") into DispRecord. It reads the
' returned stack position (key "1"), takes that row's stored dates back into cdt1 and cdt2, and
' refreshes the display board, so the next report starts from the range just shown.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Friend Class Form11
    Inherits System.Windows.Forms.Form


    Sub mnuanalysisprofitcompanywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcompanywise.Click
        ' Any failing statement is skipped rather than raised, so if the report call fails,
        ' retval2 keeps its earlier value and the copy and date steps below run on that.
        On Error Resume Next
        Dim c, r As Object
        Dim arr As Object
        Dim stdate1, todate1 As Date


        Dim Mainclass As New PmsEssReportNet.ReportEssNet

        Dim Obj As New Form11
        Dim ObjE As New Form11



        ' The starting range is whatever cdt1 and cdt2 hold now; they are only overwritten at the
        ' end, from the row the report stored.
        stdate1 = cdt1
        todate1 = cdt2
        If NewWinFlag > 0 Then
            ' Obj now refers to the same new form as ObjE, so the report is built into ObjE, and
            ' ObjE's grid is the one focused below.
            Obj = ObjE

            retval2 = Mainclass.ProfitCompanyWise_Main(Obj, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            ' Key "2" holds a two-dimensional array. Each cell is copied into DispRecord at the
            ' same indices across the array's own bounds, so DispRecord must reach at least those
            ' bounds. A write outside DispRecord is skipped silently under Resume Next.
            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            ObjE.MSHFlexGrid1.Focus()
        Else
            ' In the same-window branch, the current grid is cleared and both combo boxes are
            ' hidden, so no picker from an earlier menu stays over the report drawn into Me.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Mainclass.ProfitCompanyWise_Main(Me, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' Key "1" becomes the new DispStack and, converted to an integer, also picks the
        ' DispRecord row whose saved dates are read next.
        DispStack = retval2.Item("1")

        Dim dd As Integer
        dd = CInt(retval2.Item("1"))
        Dim sstmp() As String

        ' Column 0 of that row is split on "|PMS|", and the second piece is a column number. For
        ' example, "X|PMS|5" gives sstmp(1) = "5", so the start date is read from column 5.
        sstmp = Split(DispRecord(dd, 0), "|PMS|")

        ' The end date sits in the column right after the start date. sstmp(1) + 1 is numeric
        ' addition on the text, so "5" gives column 6. If column 0 has no separator, sstmp(1)
        ' fails and both dates are skipped.
        stdate1 = DispRecord(dd, sstmp(1))
        todate1 = DispRecord(dd, sstmp(1) + 1)
        cdt1 = stdate1
        cdt2 = todate1
        ' Always runs on Me, whichever branch ran, and only after cdt1 and cdt2 hold the new
        ' range.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as the company-wise handler, but the rows come from SK_MonthlyCompanyReport_MAIN
    ''' with the same arguments and trailing empty strings and zero.
    ''' </summary>
    Sub mnuanalysisprofitcompanywisemonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcompanywisemonthly.Click
        On Error Resume Next
        Dim c, r As Object
        Dim arr As Object
        Dim stdate1, todate1 As Date


        Dim Mainclass As New PmsEssReportNet.ReportEssNet

        Dim Obj As New Form11
        Dim ObjE As New Form11



        stdate1 = cdt1
        todate1 = cdt2
        If NewWinFlag > 0 Then
            Obj = ObjE

            retval2 = Mainclass.SK_MonthlyCompanyReport_MAIN(Obj, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            ' The copy runs over the returned array's bounds, not DispRecord's, so rows DispRecord
            ' has beyond them keep their old contents.
            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            ObjE.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Mainclass.SK_MonthlyCompanyReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim dd As Integer
        dd = CInt(retval2.Item("1"))
        Dim sstmp() As String

        sstmp = Split(DispRecord(dd, 0), "|PMS|")

        stdate1 = DispRecord(dd, sstmp(1))
        todate1 = DispRecord(dd, sstmp(1) + 1)
        cdt1 = stdate1
        cdt2 = todate1
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow again, with SK_PartySummaryReport_Main producing the party summary rows.
    ''' </summary>
    Sub mnuanalysisprofitcompanywisemonthlypartysumm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcompanywisemonthlypartysumm.Click
        On Error Resume Next
        Dim c, r As Object
        Dim arr As Object
        Dim stdate1, todate1 As Date


        Dim Mainclass As New PmsEssReportNet.ReportEssNet

        Dim Obj As New Form11
        Dim ObjE As New Form11



        stdate1 = cdt1
        todate1 = cdt2
        If NewWinFlag > 0 Then
            Obj = ObjE

            retval2 = Mainclass.SK_PartySummaryReport_Main(Obj, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            ObjE.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Mainclass.SK_PartySummaryReport_Main(Me, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' The stack position must be stored before it is used as a row index, since the date
        ' lookup below depends on the row this report wrote.
        DispStack = retval2.Item("1")

        Dim dd As Integer
        dd = CInt(retval2.Item("1"))
        Dim sstmp() As String

        sstmp = Split(DispRecord(dd, 0), "|PMS|")

        stdate1 = DispRecord(dd, sstmp(1))
        todate1 = DispRecord(dd, sstmp(1) + 1)
        cdt1 = stdate1
        cdt2 = todate1
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow, with SK_CompanyPartySaleReport_main as the report source.
    ''' </summary>
    Sub mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm.Click
        On Error Resume Next
        Dim c, r As Object
        Dim arr As Object
        Dim stdate1, todate1 As Date


        Dim Mainclass As New PmsEssReportNet.ReportEssNet

        Dim Obj As New Form11
        Dim ObjE As New Form11



        stdate1 = cdt1
        todate1 = cdt2
        If NewWinFlag > 0 Then
            Obj = ObjE

            retval2 = Mainclass.SK_CompanyPartySaleReport_main(Obj, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            ObjE.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Mainclass.SK_CompanyPartySaleReport_main(Me, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim dd As Integer
        dd = CInt(retval2.Item("1"))
        Dim sstmp() As String

        sstmp = Split(DispRecord(dd, 0), "|PMS|")

        ' The date cells are assigned to Date variables, so a cell that does not convert is
        ' skipped and the old cdt value is kept.
        stdate1 = DispRecord(dd, sstmp(1))
        todate1 = DispRecord(dd, sstmp(1) + 1)
        cdt1 = stdate1
        cdt2 = todate1
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow, with SK_ProductStockReport_Main building the product stock rows.
    ''' </summary>
    Sub mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock.Click
        On Error Resume Next
        Dim c, r As Object
        Dim arr As Object
        Dim stdate1, todate1 As Date


        Dim Mainclass As New PmsEssReportNet.ReportEssNet

        Dim Obj As New Form11
        Dim ObjE As New Form11



        stdate1 = cdt1
        todate1 = cdt2
        If NewWinFlag > 0 Then
            Obj = ObjE

            retval2 = Mainclass.SK_ProductStockReport_Main(Obj, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            ObjE.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Mainclass.SK_ProductStockReport_Main(Me, ADOStrcnn, UseReportDateUniv, stdate1, todate1, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2.Item("2")
            For r = LBound(arr, 1) To UBound(arr, 1)
                For c = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(r, c) = arr(r, c)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim dd As Integer
        dd = CInt(retval2.Item("1"))
        Dim sstmp() As String

        sstmp = Split(DispRecord(dd, 0), "|PMS|")

        stdate1 = DispRecord(dd, sstmp(1))
        todate1 = DispRecord(dd, sstmp(1) + 1)
        cdt1 = stdate1
        cdt2 = todate1
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Prepares the customer picker instead of running a report: it clears the form, shows Combo1
    ''' and refills it from Mytable3.
    ''' </summary>
    Private Sub mnuanalysisprofitcustomerdatewisesingle_Click()
        On Error Resume Next
        Menu_Renamed = 11607
        Form11Clear()

        Combo1.Visible = True

        ' The cursor is only rewound when the count is positive. Otherwise it stays where it is,
        ' and on an empty set EOF ends the loop at once.
        If Mytable3.RecordCount > 0 Then
            Mytable3.MoveFirst()
        End If
        Combo1.Items.Clear()
        While Mytable3.EOF = False
            ' Only rows with accounttype 1 are listed; all other rows are passed over.
            If Mytable3.Fields("accounttype").Value = 1 Then
                ' The party code is turned into text with Str, trimmed, and turned back into a
                ' number with Val, so pcode 42 gives an entry like "name    42" with four spaces
                ' before the code.
                Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
            End If
            Mytable3.MoveNext()
        End While
        ' Focus moves to the picker so a choice can be made from the refreshed list.
        Combo1.Focus()

    End Sub


End Class
