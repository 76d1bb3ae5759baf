' Menu handlers that run comparative sales, stock, purchase and closing reports through a
' PmsSmEssNet object and show the result on this form's grid. Each handler passes the shared
' report dates cdt1 and cdt2, the connection string, DispStack and the DispRecord table to one
' report method, then copies the returned two-dimensional array (item "2") back into DispRecord.
' The returned item "1" becomes the new DispStack and is the DispRecord row from which the
' report's date range is read back. That range is written to cdt1 and cdt2, so the next report
' starts from it. JK_SettingDisplayBoard is called last, after the table and the dates are in
' place.
Option Strict Off
Option Explicit On

Imports PmsSmEssNet
Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Company, party and product report; unlike the other handlers, it also tags the form with an
    ''' analytics report key after loading.
    ''' </summary>
    Public Sub CompanyPartyProductToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyPartyProductToolStripMenuItem.Click

        'CompanyPartyProduct
        'Company,Party Wise Product wise sales purchase and closing
        On Error Resume Next
        Dim tempadors As Object
        Dim OriginalDt1, OriginalDt2 As Date
        ' Local copies of the shared dates are handed to the report call and are overwritten below
        ' with the range read from the report's row.
        OriginalDt1 = cdt1
        OriginalDt2 = cdt2
        Dim grp As PmsSmEssNet.PmsSmEssNet
        grp = New PmsSmEssNet.PmsSmEssNet
        Dim f1obj, f1obj1 As New Extra1New
        Dim templist() As String
        Dim indexrecord As Integer
        ' Both branches report into this form: here f1obj1 is pointed at Me, while the other
        ' branch first clears the form and hides both combo boxes.
        If NewWinFlag > 0 Then
            f1obj1 = Me
            retval2 = grp.SK_CompPartyProductReport_Main(f1obj1, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator)
            ' Item "2" is a two-dimensional array; the nested loops copy it cell by cell into
            ' DispRecord over its own lower and upper bounds in both dimensions, so DispRecord
            ' needs at least those bounds.
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            f1obj1.SetAnalyticsReportKey("ComparativeAnalysis_CompanyWiseSOPC")
            f1obj1.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = grp.SK_CompPartyProductReport_Main(Me, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            SetAnalyticsReportKey("ComparativeAnalysis_CompanyWiseSOPC")
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" becomes both the new DispStack and the DispRecord row that is read below.
        DispStack = CShort(retval2.Item("1"))

        indexrecord = retval2.Item("1")
        ' Column 0 of that row is split on "|PMS|", and the second piece is a column number. For
        ' example, "x|PMS|5" gives templist(1) = "5", so the start date is read from column 5;
        ' because Option Strict Off turns "5" + 1 into 6, the end date comes from column 6.
        templist = Split(DispRecord(indexrecord, 0), "|PMS|")
        OriginalDt1 = CDate(DispRecord(indexrecord, templist(1)))
        OriginalDt2 = CDate(DispRecord(indexrecord, templist(1) + 1))
        ' Writing the dates back means the next report opened from this menu starts with this
        ' report's range.
        cdt1 = OriginalDt1
        cdt2 = OriginalDt2

        ' IIf evaluates both arguments and returns f1obj1 when NewWinFlag is positive, and in that
        ' branch f1obj1 is this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1obj1, Me), 0)
    End Sub


    ''' <summary>
    ''' Company-wise sales, stock, purchase and closing report; the three trailing arguments are
    ''' passed as two empty strings and zero, as in the monthly company handler and the last
    ''' handler.
    ''' </summary>
    Public Sub CompanyWiseSOPCToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyWiseSOPCToolStripMenuItem.Click
        'Company Wise (Sales ,Stock ,Purchase,Closing)
        On Error Resume Next
        Dim tempadors As Object
        Dim OriginalDt1, OriginalDt2 As Date
        OriginalDt1 = cdt1
        OriginalDt2 = cdt2
        Dim grp As PmsSmEssNet.PmsSmEssNet
        grp = New PmsSmEssNet.PmsSmEssNet
        Dim f1obj, f1obj1 As New Extra1New
        Dim templist() As String
        Dim indexrecord As Integer
        If NewWinFlag > 0 Then
            f1obj1 = Me
            retval2 = grp.SalesStockCompany_Main(f1obj1, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            f1obj1.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = grp.SalesStockCompany_Main(Me, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = CShort(retval2.Item("1"))

        indexrecord = retval2.Item("1")
        templist = Split(DispRecord(indexrecord, 0), "|PMS|")
        OriginalDt1 = CDate(DispRecord(indexrecord, templist(1)))
        OriginalDt2 = CDate(DispRecord(indexrecord, templist(1) + 1))
        cdt1 = OriginalDt1
        cdt2 = OriginalDt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1obj1, Me), 0)
    End Sub


    ''' <summary>
    ''' Monthly company report; the flow matches the company-wise handler, with
    ''' SK_MonthlyCompanyReport_MAIN as the report call.
    ''' </summary>
    Public Sub CompanyWiseMonthlyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyWiseMonthlyToolStripMenuItem.Click
        On Error Resume Next
        'company wise monthly
        Dim tempadors As Object
        Dim OriginalDt1, OriginalDt2 As Date
        OriginalDt1 = cdt1
        OriginalDt2 = cdt2
        Dim grp As PmsSmEssNet.PmsSmEssNet
        grp = New PmsSmEssNet.PmsSmEssNet
        Dim f1obj, f1obj1 As New Extra1New
        Dim templist() As String
        Dim indexrecord As Integer
        If NewWinFlag > 0 Then
            f1obj1 = Me
            retval2 = grp.SK_MonthlyCompanyReport_MAIN(f1obj1, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            f1obj1.MSHFlexGrid1.Focus()
        Else

            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = grp.SK_MonthlyCompanyReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = CShort(retval2.Item("1"))

        indexrecord = retval2.Item("1")
        templist = Split(DispRecord(indexrecord, 0), "|PMS|")
        OriginalDt1 = CDate(DispRecord(indexrecord, templist(1)))
        OriginalDt2 = CDate(DispRecord(indexrecord, templist(1) + 1))
        cdt1 = OriginalDt1
        cdt2 = OriginalDt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1obj1, Me), 0)
    End Sub


    ''' <summary>
    ''' Monthly party report; like the company-party-product handler, its report call takes no
    ''' trailing arguments.
    ''' </summary>
    Public Sub MonthlyPartyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MonthlyPartyToolStripMenuItem.Click
        On Error Resume Next
        'party wise monthly
        Dim tempadors As Object
        Dim OriginalDt1, OriginalDt2 As Date
        OriginalDt1 = cdt1
        OriginalDt2 = cdt2
        Dim grp As PmsSmEssNet.PmsSmEssNet
        grp = New PmsSmEssNet.PmsSmEssNet
        Dim f1obj, f1obj1 As New Extra1New
        Dim templist() As String
        Dim indexrecord As Integer
        If NewWinFlag > 0 Then
            f1obj1 = Me
            retval2 = grp.SK_MonthlyPartyReportnew_Main(f1obj1, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            f1obj1.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = grp.SK_MonthlyPartyReportnew_Main(Me, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator)
            tempadors = retval2.Item("2")
            For n = LBound(tempadors) To UBound(tempadors)
                For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                    DispRecord(n, m) = tempadors(n, m)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = CShort(retval2.Item("1"))

        indexrecord = retval2.Item("1")
        templist = Split(DispRecord(indexrecord, 0), "|PMS|")
        OriginalDt1 = CDate(DispRecord(indexrecord, templist(1)))
        OriginalDt2 = CDate(DispRecord(indexrecord, templist(1) + 1))
        cdt1 = OriginalDt1
        cdt2 = OriginalDt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1obj1, Me), 0)
    End Sub

    ''' <summary>
    ''' Monthly company, party and product sale report; it is the one handler here that checks
    ''' whether the report call returned Nothing.
    ''' </summary>
    Public Sub MonthlyCompanyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MonthlyCompanyToolStripMenuItem.Click
        On Error Resume Next
        'Monthly Company Wise Party Wise Product Wise Sale Report
        Dim tempadors As Object
        Dim OriginalDt1, OriginalDt2 As Date
        OriginalDt1 = cdt1
        OriginalDt2 = cdt2
        Dim grp As PmsSmEssNet.PmsSmEssNet
        grp = New PmsSmEssNet.PmsSmEssNet
        Dim f1obj, f1obj1 As New Extra1New
        Dim templist() As String
        Dim indexrecord As Integer
        If NewWinFlag > 0 Then
            f1obj1 = Me
            retval2 = grp.CompProductWiseSaleReportCompany_All_Main(f1obj1, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' When the call returns Nothing, the copy loop is skipped and DispRecord receives no
            ' cells from a result.
            If Not retval2 Is Nothing Then
                tempadors = retval2.Item("2")
                For n = LBound(tempadors) To UBound(tempadors)
                    For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                        DispRecord(n, m) = tempadors(n, m)
                    Next
                Next
            End If
            f1obj1.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = grp.CompProductWiseSaleReportCompany_All_Main(Me, ADOStrcnn, UseReportDateUniv, OriginalDt1, OriginalDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            If Not retval2 Is Nothing Then
                tempadors = retval2.Item("2")
                For n = LBound(tempadors) To UBound(tempadors)
                    For m = LBound(tempadors, 2) To UBound(tempadors, 2)
                        DispRecord(n, m) = tempadors(n, m)
                    Next
                Next
            End If

            MSHFlexGrid1.Focus()
        End If
        ' Without a result, the row is derived from DispStack instead: with DispStack 2, Val gives
        ' 2, so indexrecord and DispStack both become 3.
        If Not retval2 Is Nothing Then
            DispStack = CShort(retval2.Item("1"))
            indexrecord = retval2.Item("1")
        Else
            indexrecord = Val(DispStack) + 1
            DispStack = indexrecord
        End If
        ' The date columns are located the same way as in the other handlers, whichever way
        ' indexrecord was set.
        templist = Split(DispRecord(indexrecord, 0), "|PMS|")
        OriginalDt1 = CDate(DispRecord(indexrecord, templist(1)))
        OriginalDt2 = CDate(DispRecord(indexrecord, templist(1) + 1))
        cdt1 = OriginalDt1
        cdt2 = OriginalDt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1obj1, Me), 0)
    End Sub
End Class
