' Runs salesman report commands on this form. Each handler passes the period in cdt1 and cdt2, the
' connection string, DispStack and DispRecord to one routine of a new PmsSmEssNet object. The
' report goes into a fresh Extra1New window when NewWinFlag is above zero; otherwise this form is
' cleared and receives it. The result, keyed "1" and "2", gives the new stack index and a
' two-dimensional block that is copied cell by cell into DispRecord. The period is then read back
' out of DispRecord through a "|PMS|"-separated header row and stored in cdt1 and cdt2 before
' JK_SettingDisplayBoard runs on the form that received the report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form

	Public Sub mnurptsalesmanwiseroutebillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiseroutebillwise.Click
		' Each failing statement is skipped rather than ending the handler, so a failed report
		' call still reaches the header parsing and JK_SettingDisplayBoard with whatever retval2
		' and DispRecord already hold.
		On Error Resume Next
		' The dates start from the last stored period; after the report they are overwritten with
		' the period read back from DispRecord.
		Dim ProcStartDate, ProcEndDate As Date
		ProcStartDate = cdt1
		ProcEndDate = cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet

        ' Two forms are created, but in the new-window branch frm is repointed to frm1. The
        ' routine, the focus call and JK_SettingDisplayBoard therefore all work on one instance;
        ' in the other branch neither form is used.
        Dim frm As New Extra1New
        Dim frm1 As New Extra1New
		Dim s As Object
		Dim iDim1, iDim2 As Object
		Dim heading() As String
		Dim ii As Integer

        If NewWinFlag > 0 Then
            frm = frm1
            retval2 = obj.SK_SalesmanBIllwise_MAIN(frm, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" of the result holds a two-dimensional array; key "1" holds the stack index
            ' used after the branches.
            s = retval2("2")
            ' The copy covers only the bounds of s in both dimensions, so cells of DispRecord
            ' outside that block keep their earlier contents.
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            ' Reporting into this form: it is cleared and both combo boxes are hidden before the
            ' routine fills it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_SalesmanBIllwise_MAIN(Me, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        ' The same value becomes the new DispStack and the row of DispRecord whose column 0 holds
        ' the header string.
        DispStack = retval2("1")
        ii = CInt(retval2("1"))
		' The header splits on "|PMS|". Element 1 is the column of the start date, with the end
		' date in the next column, and element 2 is the data row. For a header "x|PMS|3|PMS|5",
		' the dates come from row 5, columns 3 and 4. Under Option Strict Off, "3" + 1 is
		' converted to the number 4 rather than joined as text.
		heading = Split(DispRecord(ii, 0), "|PMS|")
		' If the header has fewer than three parts, this assignment is skipped and ii keeps the
		' header row index.
		ii = Val(heading(2))
        ProcStartDate = DispRecord(ii, heading(1))
        ProcEndDate = DispRecord(ii, heading(1) + 1)
        ' Storing the returned period lets the next report handler start from these dates.
        cdt1 = ProcStartDate
        cdt2 = ProcEndDate
        ' IIf picks frm, which in that branch is the same instance as frm1 that received the
        ' report; otherwise it picks Me.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow as the bill-wise handler, but it calls the outstanding-analysis routine and sets
	''' an analytics report key in both branches.
	''' </summary>
	Public Sub mnurptsalesmanwiserouteoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiserouteoutstanding.Click
		On Error Resume Next
		Dim ProcStartDate, ProcEndDate As Date
		ProcStartDate = cdt1
		ProcEndDate = cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim frm As New Extra1New
        Dim frm1 As New Extra1New
		Dim s As Object
		Dim iDim1, iDim2 As Object
		Dim heading() As String
		Dim ii As Integer

        If NewWinFlag > 0 Then
            frm = frm1
            retval2 = obj.SK_SalesmanOutstandingsAnalysis_Main(frm, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next
            ' The key is set on the form that received the report, after DispRecord is filled and
            ' before focus moves to its grid.
            frm.SetAnalyticsReportKey("Inventory_Sales_SalesMan_SalesManOutstanding")
            frm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_SalesmanOutstandingsAnalysis_Main(Me, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next
            ' Here the key goes to this form, because the report was loaded into Me.
            SetAnalyticsReportKey("Inventory_Sales_SalesMan_SalesManOutstanding")
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ii = CInt(retval2("1"))
		heading = Split(DispRecord(ii, 0), "|PMS|")
		ii = Val(heading(2))
        ProcStartDate = DispRecord(ii, heading(1))
        ProcEndDate = DispRecord(ii, heading(1) + 1)
        cdt1 = ProcStartDate
        cdt2 = ProcEndDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow, calling SK_SalemanPartyProdReport_250310_Main, with no analytics key set in
	''' either branch.
	''' </summary>
	Public Sub mnurptsalesmanwisesaleshqtrpartyprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisesaleshqtrpartyprod.Click
		On Error Resume Next
		Dim ProcStartDate, ProcEndDate As Date
		ProcStartDate = cdt1
		ProcEndDate = cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim frm As New Extra1New
        Dim frm1 As New Extra1New
		Dim s As Object
		Dim iDim1, iDim2 As Object
		Dim heading() As String
		Dim ii As Integer

        If NewWinFlag > 0 Then
            frm = frm1
            retval2 = obj.SK_SalemanPartyProdReport_250310_Main(frm, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The empty strings and zero are passed unchanged, just as in every other handler
            ' here.
            retval2 = obj.SK_SalemanPartyProdReport_250310_Main(Me, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ii = CInt(retval2("1"))
		heading = Split(DispRecord(ii, 0), "|PMS|")
		ii = Val(heading(2))
        ProcStartDate = DispRecord(ii, heading(1))
        ProcEndDate = DispRecord(ii, heading(1) + 1)
        cdt1 = ProcStartDate
        cdt2 = ProcEndDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow with AS_SalesManWiseSalesReport_030411_Main, setting its analytics key after the
	''' copy into DispRecord in each branch.
	''' </summary>
	Public Sub mnurptsalesmanwisesalesreturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisesalesreturn.Click
		On Error Resume Next
		Dim ProcStartDate, ProcEndDate As Date
		ProcStartDate = cdt1
		ProcEndDate = cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim frm As New Extra1New
        Dim frm1 As New Extra1New
		Dim s As Object
		Dim iDim1, iDim2 As Object
		Dim heading() As String
		Dim ii As Integer

        If NewWinFlag > 0 Then
            frm = frm1
            retval2 = obj.AS_SalesManWiseSalesReport_030411_Main(frm, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next
            frm.SetAnalyticsReportKey("Salesman_Salesmanwise_SalesManWiseAnalysisReport")
            frm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.AS_SalesManWiseSalesReport_030411_Main(Me, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next
            SetAnalyticsReportKey("Salesman_Salesmanwise_SalesManWiseAnalysisReport")
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ' CInt turns the stack value into a row index; a non-numeric value would fail here, and
        ' the statement would be skipped.
        ii = CInt(retval2("1"))
		heading = Split(DispRecord(ii, 0), "|PMS|")
		ii = Val(heading(2))
        ProcStartDate = DispRecord(ii, heading(1))
        ProcEndDate = DispRecord(ii, heading(1) + 1)
        cdt1 = ProcStartDate
        cdt2 = ProcEndDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
	End Sub
	
	''' <summary>
	''' This handler has no Handles clause, so a menu click reaches it only if it is attached
	''' another way. Otherwise it follows the same flow with Sk_SalesmanSaleReport_250310_Main.
	''' </summary>
	Public Sub mnurptsalesmanwisesalesumm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
		Dim ProcStartDate, ProcEndDate As Date
		ProcStartDate = cdt1
		ProcEndDate = cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim frm As New Extra1New
        Dim frm1 As New Extra1New
		Dim s As Object
		Dim iDim1, iDim2 As Object
		Dim heading() As String
		Dim ii As Integer

        If NewWinFlag > 0 Then
            frm = frm1
            retval2 = obj.Sk_SalesmanSaleReport_250310_Main(frm, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    ' DispRecord is written in place, so the block must fit inside its bounds; a
                    ' cell out of range fails and is skipped.
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.Sk_SalesmanSaleReport_250310_Main(Me, ADOStrcnn, UseReportDateUniv, ProcStartDate, ProcEndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            s = retval2("2")
            For iDim1 = LBound(s, 1) To UBound(s, 1)
                For iDim2 = LBound(s, 2) To UBound(s, 2)
                    DispRecord(iDim1, iDim2) = s(iDim1, iDim2)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ii = CInt(retval2("1"))
		heading = Split(DispRecord(ii, 0), "|PMS|")
		ii = Val(heading(2))
        ' Each date cell is converted implicitly to Date; a cell that cannot be converted leaves
        ' the earlier value in place.
        ProcStartDate = DispRecord(ii, heading(1))
        ProcEndDate = DispRecord(ii, heading(1) + 1)
        cdt1 = ProcStartDate
        cdt2 = ProcEndDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
	End Sub
End Class
