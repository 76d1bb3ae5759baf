' Runs four sales stock statement reports from the menu, each through a ReportEssNet method,
' either into a newly created Form11New or into this form after clearing it. Every handler passes
' the shared period dates cdt1 and cdt2 to the report call, along with the connection string,
' DispStack, DispRecord and the operator, and keeps the keyed result in retval2. Item "1" is the
' row index stored in DispStack, and Item "2", where it is copied, refreshes DispRecord. The
' handlers then read the period start and end dates from that row, write them back to cdt1 and
' cdt2, and call JK_SettingDisplayBoard on whichever form received the report.
Imports DorlelioEssReportNet

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

    ''' <summary>
    ''' Group variant. With On Error Resume Next, any failing statement is skipped and execution
    ''' continues, so a report call that raises leaves retval2 holding its value from the previous
    ''' report.
    ''' </summary>
    Public Sub mnusalesstockstatement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatement.Click
        On Error Resume Next

        Dim daa As Object
        Dim I, j As Object
        Dim d1, d2 As Date

        d1 = cdt1
        d2 = cdt2
        Dim Cl_ReportEssNet As New DorlelioEssReportNet.ReportEssNet
        Dim No_of_Deposit As Integer

        ' Both instances are created on every click. When NewWinFlag is positive, Frm9 is pointed
        ' at CTest, so the report, the focus call and the display board setup all act on the same
        ' new window.
        Dim Frm9 As New Form11New
        Dim CTest As New Form11New
        If NewWinFlag > 0 Then
            Frm9 = CTest
            retval2 = Cl_ReportEssNet.SalesStockStatementGroup(Frm9, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            daa = retval2.Item("2")
            ' Copies the returned array cell by cell using its own bounds in both dimensions;
            ' cells of DispRecord outside those bounds keep their earlier contents.
            For I = LBound(daa, 1) To UBound(daa, 1)
                For j = LBound(daa, 2) To UBound(daa, 2)
                    DispRecord(I, j) = daa(I, j)

                Next
            Next
            CTest.MSHFlexGrid1.Focus()
        Else
            ' The in-place path clears this form and hides both combo boxes before the report
            ' writes into it.
            Form11Clear()

            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = Cl_ReportEssNet.SalesStockStatementGroup(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            daa = retval2.Item("2")
            For I = LBound(daa, 1) To UBound(daa, 1)
                For j = LBound(daa, 2) To UBound(daa, 2)
                    DispRecord(I, j) = daa(I, j)

                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" is read after the call, so the report itself received the previous DispStack.
        ' The same value picks the row whose cells carry the period dates.
        DispStack = retval2.Item("1")
        No_of_Deposit = retval2.Item("1")

        Dim ReturnSplitString() As String
        ' Column 0 of that row holds fields joined by "|DORLELIO|"; the second field is the column
        ' where the period start date is stored, and the end date sits in the next column.
        ReturnSplitString = Split(DispRecord(No_of_Deposit, 0), "|DORLELIO|")
        ' If column 0 of that row is "a|DORLELIO|5|DORLELIO|b", the start date comes from column 5
        ' and the end date from column 6; the string "5" is converted to a number before 1 is
        ' added. If the row has no delimiter, ReturnSplitString(1) fails, the statement is skipped
        ' and d1 keeps the value taken from cdt1.
        d1 = DispRecord(No_of_Deposit, ReturnSplitString(1))
        d2 = DispRecord(No_of_Deposit, ReturnSplitString(1) + 1)


        ' Writing the dates back makes the period returned by the report the range that the next
        ' handler reads from cdt1 and cdt2.
        cdt1 = d1
        cdt2 = d2
        ' IIf evaluates both arguments, and both forms already exist at this point; it passes on
        ' the form that received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm9, Me), 0)


    End Sub
    ''' <summary>
    ''' All variant. Unlike the other handlers, it never copies Item "2" into DispRecord, so the
    ''' date row is read from DispRecord as it stands after SalesStockStatementAll returns.
    ''' </summary>
    Public Sub mnusalesstockstatementall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatementall.Click
        On Error Resume Next

        Dim d1, d2 As Date

        d1 = cdt1
        d2 = cdt2
        Dim Cl_ReportEssNet As New DorlelioEssReportNet.ReportEssNet
        Dim No_of_Deposit As Integer

        Dim Frm9 As New Form11New
        Dim CTest As New Form11New

        If NewWinFlag > 0 Then
            Frm9 = Ctest
            retval2 = Cl_ReportEssNet.SalesStockStatementAll(Frm9, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Ctest.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

                      retval2 = Cl_ReportEssNet.SalesStockStatementAll(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)


            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        No_of_Deposit = retval2.Item("1")

        Dim ReturnSplitString() As String
        ' A missing or non-numeric column field here leaves cdt1 and cdt2 at their values from
        ' before the click, because both date assignments are skipped.
        ReturnSplitString = Split(DispRecord(No_of_Deposit, 0), "|DORLELIO|")
        d1 = DispRecord(No_of_Deposit, ReturnSplitString(1))
        d2 = DispRecord(No_of_Deposit, ReturnSplitString(1) + 1)
        cdt1 = d1
        cdt2 = d2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm9, Me), 0)


    End Sub
    ''' <summary>
    ''' Company variant, the same flow as the group statement except that SalesStockStatementCompany
    ''' builds the report.
    ''' </summary>
    Public Sub mnusalesstockstatementcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatementcompany.Click
        On Error Resume Next

        Dim daa As Object
        Dim I, j As Object
        Dim d1, d2 As Date

        d1 = cdt1
        d2 = cdt2
        Dim Cl_ReportEssNet As New DorlelioEssReportNet.ReportEssNet
        Dim No_of_Deposit As Integer

        Dim Frm9 As New Form11New
        Dim CTest As New Form11New
        If NewWinFlag > 0 Then
            Frm9 = CTest
            retval2 = Cl_ReportEssNet.SalesStockStatementCompany(Frm9, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            daa = retval2.Item("2")
            For I = LBound(daa, 1) To UBound(daa, 1)
                For j = LBound(daa, 2) To UBound(daa, 2)
                    DispRecord(I, j) = daa(I, j)

                Next
            Next
            CTest.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = Cl_ReportEssNet.SalesStockStatementCompany(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            daa = retval2.Item("2")
            For I = LBound(daa, 1) To UBound(daa, 1)
                For j = LBound(daa, 2) To UBound(daa, 2)
                    DispRecord(I, j) = daa(I, j)

                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        No_of_Deposit = retval2.Item("1")

        Dim ReturnSplitString() As String
        ReturnSplitString = Split(DispRecord(No_of_Deposit, 0), "|DORLELIO|")
        d1 = DispRecord(No_of_Deposit, ReturnSplitString(1))
        d2 = DispRecord(No_of_Deposit, ReturnSplitString(1) + 1)


        cdt1 = d1
        cdt2 = d2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm9, Me), 0)


    End Sub


    ''' <summary>
    ''' Free variant. FreeSalesStockStatement takes only eight arguments, without the two empty
    ''' strings and the trailing zero that the other report calls pass.
    ''' </summary>
    Public Sub mnusalesstockstatementfree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatementfree.Click
        On Error Resume Next
        On Error Resume Next

        Dim daa As Object
        Dim I, j As Object
        Dim d1, d2 As Date

        d1 = cdt1
        d2 = cdt2
        Dim Cl_ReportEssNet As New DorlelioEssReportNet.ReportEssNet
        Dim No_of_Deposit As Integer

        Dim Frm9 As New Form11New
        Dim CTest As New Form11New

        If NewWinFlag > 0 Then
            Frm9 = Ctest
            retval2 = Cl_ReportEssNet.FreeSalesStockStatement(Frm9, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)
            daa = retval2.Item("2")
            For I = LBound(daa, 1) To UBound(daa, 1)
                For j = LBound(daa, 2) To UBound(daa, 2)
                    DispRecord(I, j) = daa(I, j)

                Next
            Next
            Ctest.MSHFlexGrid1.Focus()
        Else
            Form11Clear()

            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = Cl_ReportEssNet.FreeSalesStockStatement(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)
            daa = retval2.Item("2")
            For I = LBound(daa, 1) To UBound(daa, 1)
                For j = LBound(daa, 2) To UBound(daa, 2)
                    DispRecord(I, j) = daa(I, j)

                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        No_of_Deposit = retval2.Item("1")

        Dim ReturnSplitString() As String
        ' All four handlers decode the date row in the same delimited layout, so any change to how
        ' a report encodes that row must be matched in each of them.
        ReturnSplitString = Split(DispRecord(No_of_Deposit, 0), "|DORLELIO|")
        d1 = DispRecord(No_of_Deposit, ReturnSplitString(1))
        d2 = DispRecord(No_of_Deposit, ReturnSplitString(1) + 1)
        cdt1 = d1
        cdt2 = d2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm9, Me), 0)


    End Sub

End Class
