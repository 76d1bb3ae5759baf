Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds the salesman report by company for the range in pmswNET.cdt1 to cdt2, copies it into
    ''' pmswNET.DispRecord, then stores back the range kept with the new stack entry.
    ''' </summary>
    Public Sub mnurptLevelsalesmancompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmancompany.Click
        ' Any runtime error skips only that statement; the following steps, including the
        ' write-back of cdt1 and cdt2, still run.
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = pmswNET.cdt1
        TDPDate1 = pmswNET.cdt2
        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet

        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        ' A positive NewWinFlag sends the report to a separate new Extra1; otherwise this form is
        ' cleared and reused.
        If NewWinFlag > 0 Then
            ' After this both names point to ReportFrm1, which receives the report and the focus.
            ReportFrm = ReportFrm1
            pmswNET.retval2 = objesaleman.Sk_SalesmanCompLevelProdSale_280510_MAIN(ReportFrm, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            ' Bounds come from the returned array, so DispRecord must cover at least that range in
            ' both dimensions; an index outside it is skipped by Resume Next.
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmswNET.retval2 = objesaleman.Sk_SalesmanCompLevelProdSale_280510_MAIN(Me, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is both the new top of the display stack and the DispRecord row whose column 0
        ' says where the dates are kept.
        pmswNET.DispStack = pmswNET.retval2.Item("1")
        Pos = pmswNET.retval2.Item("1")
        ' Column 0 holds fields joined by "|PMS|": field 1 is the column of the start date, field
        ' 2 the row. With "a|PMS|4|PMS|7", the dates are read from row 7, columns 4 and 5.
        Position = Split(pmswNET.DispRecord(Pos, 0), "|PMS|")
        ' Val reads the leading digits and gives 0 for text without them, so a field with no
        ' number selects row 0.
        Pos = Val(Position(2))
        TDPDate = pmswNET.DispRecord(Pos, Position(1))
        ' With Option Strict Off the string field is converted to a number here, so "4" + 1 gives
        ' 5, not "41".
        TDPDate1 = pmswNET.DispRecord(Pos, Position(1) + 1)
        ' Writing the range back makes the next report start from the dates kept with this stack
        ' entry.
        pmswNET.cdt1 = TDPDate
        pmswNET.cdt2 = TDPDate1
        ' The board is refreshed for this form in both branches, even when the report opened in a
        ' new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as the company report, using the party-and-product builder.
    ''' </summary>
    Public Sub mnurptLevelsalesmanpartyprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmanpartyprod.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = pmswNET.cdt1
        TDPDate1 = pmswNET.cdt2

        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet
        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            pmswNET.retval2 = objesaleman.Sk_SalesmanLevelProdSaleParty_280510_Main(ReportFrm, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmswNET.retval2 = objesaleman.Sk_SalesmanLevelProdSaleParty_280510_Main(Me, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        pmswNET.DispStack = pmswNET.retval2.Item("1")
        Pos = pmswNET.retval2.Item("1")
        Position = Split(pmswNET.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = pmswNET.DispRecord(Pos, Position(1))
        TDPDate1 = pmswNET.DispRecord(Pos, Position(1) + 1)
        pmswNET.cdt1 = TDPDate
        pmswNET.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as the company report, using the product builder.
    ''' </summary>
    Public Sub mnurptLevelsalesmanprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmanprod.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = pmswNET.cdt1
        TDPDate1 = pmswNET.cdt2
        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet

        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            pmswNET.retval2 = objesaleman.Sk_SalesmanLevelProdSale_280510_Main(ReportFrm, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmswNET.retval2 = objesaleman.Sk_SalesmanLevelProdSale_280510_Main(Me, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pmswNET.DispStack = pmswNET.retval2.Item("1")
        Pos = pmswNET.retval2.Item("1")
        Position = Split(pmswNET.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = pmswNET.DispRecord(Pos, Position(1))
        TDPDate1 = pmswNET.DispRecord(Pos, Position(1) + 1)
        pmswNET.cdt1 = TDPDate
        pmswNET.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as the company report, using the party builder.
    ''' </summary>
    Public Sub mnurptLevelssalesmanparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelssalesmanparty.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = pmswNET.cdt1
        TDPDate1 = pmswNET.cdt2
        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet

        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            pmswNET.retval2 = objesaleman.Sk_SalesmanLevelPartySale_280510_main(ReportFrm, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmswNET.retval2 = objesaleman.Sk_SalesmanLevelPartySale_280510_main(Me, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, "", "", 0)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pmswNET.DispStack = pmswNET.retval2.Item("1")
        Pos = pmswNET.retval2.Item("1")
        Position = Split(pmswNET.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = pmswNET.DispRecord(Pos, Position(1))
        TDPDate1 = pmswNET.DispRecord(Pos, Position(1) + 1)
        pmswNET.cdt1 = TDPDate
        pmswNET.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as the company report, using the multi-year collection builder by headquarters.
    ''' </summary>
    Public Sub mnurptMYearCollectionHqrParty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearCollectionHqrParty.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = pmswNET.cdt1
        TDPDate1 = pmswNET.cdt2

        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet
        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            ' Unlike the salesman reports, this builder gets pmswNET.D_pwd and WArea in place of
            ' the two empty strings and the zero.
            pmswNET.retval2 = objesaleman.SK_MultipleYearCollectionHqr_090210_Main(ReportFrm, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, pmswNET.D_pwd, WArea)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmswNET.retval2 = objesaleman.SK_MultipleYearCollectionHqr_090210_Main(Me, pmswNET.ADOStrcnn, pmswNET.UseReportDateUniv, TDPDate, TDPDate1, pmswNET.DispStack, pmswNET.DispRecord, pmswNET.LoginOperator, pmswNET.D_pwd, WArea)
            Retrecord = pmswNET.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    pmswNET.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        pmswNET.DispStack = pmswNET.retval2.Item("1")
        Pos = pmswNET.retval2.Item("1")
        Position = Split(pmswNET.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = pmswNET.DispRecord(Pos, Position(1))
        TDPDate1 = pmswNET.DispRecord(Pos, Position(1) + 1)
        pmswNET.cdt1 = TDPDate
        pmswNET.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
