' Menu handlers on Form11 that run sales, breakage/expiry reconciliation and party reports, show
' them in the grid and carry the report's date range forward. Each report handler except the last
' follows one pattern. It calls a report routine from the PmsEssReport libraries and copies the
' two-dimensional array under key "2" of the returned collection into the shared DispRecord table.
' It stores the number under key "1" in DispStack as the current record position, then reads the
' from/to dates back out of that record into the shared cdt1/cdt2 range.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PmsEssReport2Net
Imports PmsEssReportNet
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs the all-breakage company stock reconciliation for the range cdt1 to cdt2, loads its
	''' rows into DispRecord and takes the report's own date range as the new cdt1/cdt2.
	''' </summary>
	Public Sub mnurptsalebreakexpiryreconcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpiryreconcompany.Click
        ' On Error Resume Next
        Dim cdtFrom As Date = cdt1
        Dim cdtTo As Date = cdt2
        Dim mClass2 As ReportEssReport2Net = New ReportEssReport2Net
        cdtFrom = cdt1
        cdtTo = cdt2
        Dim f11 As Form11
        Dim f12 As Form11
        Dim tmp As Object
        Dim i As Object
        Dim j As Object
        f11 = New Form11
        f12 = New Form11
        ' With NewWinFlag above zero, the report is given a freshly created Form11 rather than Me.
        ' That form's grid gets the focus, and this form is neither cleared nor has its combos
        ' hidden.
        If NewWinFlag > 0 Then
            f11 = f12
            retval2 = mClass2.StockReconciliationAllBreakageComp_main(f11, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            tmp = retval2.Item("2")
            ' Copies element by element over tmp's own bounds in both dimensions, so DispRecord
            ' must already be at least as large as tmp in each dimension. An index error here is
            ' not trapped, because On Error Resume Next is commented out.
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            f12.MSHFlexGrid1.Focus()

        Else
            ' Before reusing this window, the previous report is cleared and both combo boxes are
            ' hidden so that only the grid shows the new result.
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mClass2.StockReconciliationAllBreakageComp_main(Me, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If
        ' Key "1" of the result serves two purposes: it becomes the display stack position and it
        ' is the DispRecord row holding this report's header.
        DispStack = retval2.Item("1")
        Dim posm As Integer
        posm = retval2.Item("1")
        Dim Position1() As String
        ' Column 0 of the header row is a "|PMS|"-separated string whose second field gives the
        ' column where the report's dates are stored.
        Position1 = Split(DispRecord(posm, 0), "|PMS|", , CompareMethod.Binary)

        ' Under Option Strict Off, the string field is converted to a number. If field 1 is "5",
        ' the from date is read from column 5 and "5" + 1 yields 6, so the to date comes from
        ' column 6.
        cdtFrom = DispRecord(posm, Position1(1))
        cdtTo = DispRecord(posm, Position1(1) + 1)
        ' Writing the dates back to cdt1/cdt2 lets the next report opened from the menu start from
        ' the range this report actually used.
        cdt1 = cdtFrom
        cdt2 = cdtTo
        ' Refreshes this form's display board after the grid and date range have been updated.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the Sk_RplOutReport_Main report. It passes cdt1 and cdt2 directly instead of the local
    ''' copies, then follows the same copy, header-split and date write-back steps as the
    ''' reconciliation handler above.
    ''' </summary>
    Public Sub mnurptsalebreakexpreconrpl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpreconrpl.Click
        ' On Error Resume Next
        Dim cdtFrom As Date = cdt1
        Dim cdtTo As Date = cdt2
        Dim mClass2 As ReportEssReport2Net = New ReportEssReport2Net
        Dim f11 As Form11
        Dim f12 As Form11
        Dim tmp As Object
        Dim i As Object
        Dim j As Object
        f11 = New Form11
        f12 = New Form11
        If NewWinFlag > 0 Then
            f11 = f12
            retval2 = mClass2.Sk_RplOutReport_Main(f11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            f12.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mClass2.Sk_RplOutReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim posm As Integer
        posm = retval2.Item("1")
        Dim Position1() As String
        Position1 = Split(DispRecord(posm, 0), "|PMS|", , CompareMethod.Binary)

        cdtFrom = DispRecord(posm, Position1(1))
        cdtTo = DispRecord(posm, Position1(1) + 1)
        cdt1 = cdtFrom
        cdt2 = cdtTo
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the bill-wise party sale report through ReportEssNet. It updates DispRecord, DispStack
    ''' and cdt1/cdt2 as the other handlers do, but unlike them it ends without calling
    ''' JK_SettingDisplayBoard.
    ''' </summary>
    Public Sub mnurptsalepartybill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartybill.Click 
		' On Error Resume Next
		Dim cdtFrom As Date = cdt1
		Dim cdtTo As Date = cdt2
        Dim mClass2 As New ReportEssNet
        Dim f11 As Form11
        Dim f12 As Form11
        Dim tmp As Object
        Dim i As Object
        Dim j As Object
        f11 = New Form11
        f12 = New Form11
        If NewWinFlag > 0 Then
            f11 = f12
            retval2 = mClass2.SaleReportBillParty_Main(f11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            f12.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mClass2.SaleReportBillParty_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim posm As Integer
        posm = retval2.Item("1")
        Dim Position1() As String
        Position1 = Split(DispRecord(posm, 0), "|PMS|", , CompareMethod.Binary)

        cdtFrom = DispRecord(posm, Position1(1))
        cdtTo = DispRecord(posm, Position1(1) + 1)
        cdt1 = cdtFrom
        cdt2 = cdtTo
	End Sub 

    
    ''' <summary>
    ''' Runs the group/party-wise sale report, passing the local cdtFrom/cdtTo copies of the shared
    ''' range. This routine takes no trailing numeric or Boolean arguments, unlike the others here.
    ''' </summary>
    Public Sub mnurptsalepartygroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartygroup.Click 
		' On Error Resume Next
		Dim cdtFrom As Date = cdt1
		Dim cdtTo As Date = cdt2
        Dim mClass2 As New ReportEssNet
        Dim f11 As Form11
        Dim f12 As Form11
        Dim tmp As Object
        Dim i As Object
        Dim j As Object
        f11 = New Form11
        f12 = New Form11
        If NewWinFlag > 0 Then
            f11 = f12
            retval2 = mClass2.as_GroupPartyWiseSaleReport_240911(f11, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "")
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            f12.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mClass2.as_GroupPartyWiseSaleReport_240911(Me, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "")
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim posm As Integer
        posm = retval2.Item("1")
        Dim Position1() As String
        Position1 = Split(DispRecord(posm, 0), "|PMS|", , CompareMethod.Binary)

        cdtFrom = DispRecord(posm, Position1(1))
        cdtTo = DispRecord(posm, Position1(1) + 1)
        cdt1 = cdtFrom
        cdt2 = cdtTo

        JK_SettingDisplayBoard(Me, 0)

    End Sub

	
    Public Sub mnurptsalepartyproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartyproduct.Click
        ' On Error Resume Next
        Dim flagstring As Object
        Dim cdtFrom As Date = cdt1
        Dim cdtTo As Date = cdt2

        ' The value 2 makes both branches below call AnalysisSalesPayment_Main; any other value
        ' would route them to AnalysisSalesPayment_Main_org instead.
        flagstring = 2
        Dim mClass2 As New ReportEssNet
        Dim f11 As Form11
        Dim f12 As Form11
        Dim tmp As Object
        Dim i As Object
        Dim j As Object
        f11 = New Form11
        f12 = New Form11
        If NewWinFlag > 0 Then
            f11 = f12
            If flagstring = 2 Then
                retval2 = mClass2.AnalysisSalesPayment_Main(f11, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = mClass2.AnalysisSalesPayment_Main_org(f11, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            f12.MSHFlexGrid1.Focus()

        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            If flagstring = 2 Then
                retval2 = mClass2.AnalysisSalesPayment_Main(Me, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = mClass2.AnalysisSalesPayment_Main_org(Me, ADOStrcnn, UseReportDateUniv, cdtFrom, cdtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If
            tmp = retval2.Item("2")
            For i = LBound(tmp) To UBound(tmp)
                For j = LBound(tmp, 2) To UBound(tmp, 2)
                    DispRecord(i, j) = tmp(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim posm As Integer
        posm = retval2.Item("1")
        Dim Position1() As String
        Position1 = Split(DispRecord(posm, 0), "|PMS|", , CompareMethod.Binary)

        cdtFrom = DispRecord(posm, Position1(1))
        cdtTo = DispRecord(posm, Position1(1) + 1)
        cdt1 = cdtFrom
        cdt2 = cdtTo
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this one makes a single direct call to PartyCounterExpiry and
    ''' does no result copying, header parsing or window choice here.
    ''' </summary>
    Public Sub mnurptsalepartyproductbillvspayment_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalepartyproductbillvspayment.Click 
		' On Error Resume Next
		Dim cdtFrom As Date = cdt1
		Dim cdtTo As Date = cdt2
		PartyCounterExpiry(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
		' cdt1 and cdt2 are put back to the values saved on entry, so the date range in effect
		' after this report is the same one that was in effect before it.
		cdt1 = cdtFrom
		cdt2 = cdtTo

        JK_SettingDisplayBoard(Me, 0)
    End Sub 

End Class
