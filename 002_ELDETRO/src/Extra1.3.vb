' Five menu handlers on the Extra1 form each run one report from the PmsSmEssNet library and load
' its result into the shared pms display state. Each one reads the current date range from
' pms.cdt1 and pms.cdt2, calls the report either for a new Extra1 instance or for this form, and
' copies the returned record array into pms.DispRecord. It then stores the returned stack value in
' pms.DispStack. From the latest display row it reads a new date range back into pms.cdt1 and
' pms.cdt2, then redraws the display board. Because the pms fields are shared, each report begins
' from the date range the previous one left behind.
Option Strict Off
Option Explicit On
Imports PmsSmEssNet
Imports PmsGuidSourceNet4v2
Imports PmsConversionNet4v2
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the stock report detail, passing the login password and WArea, which the other four
    ''' handlers replace with fixed arguments.
    ''' </summary>
    Public Sub mnuallsopc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuallsopc.Click
        ' Any failing statement is skipped rather than raised, so a missing result key or a short
        ' row still reaches the display board call at the end with whatever state was set before
        ' the failure.
        On Error Resume Next
        Dim RetRecord, i, j As Object
        Dim CDT_Start As Date
        Dim CDT_End As Date


        CDT_Start = pms.cdt1
        CDT_End = pms.cdt2
        Dim OBJPMSSMESSNET As New PmsSmEssNet.PmsSmEssNet
        Dim MainActiveForm As New Extra1
        Dim childform As New Extra1

        ' A positive NewWinFlag sends the report to a freshly constructed Extra1 and focuses that
        ' form's grid. Otherwise this form is cleared, both combo boxes are hidden and the report
        ' is drawn here.
        If NewWinFlag > 0 Then
            MainActiveForm = childform
            ' The result collection is read by string key: "2" holds the record array and "1"
            ' holds the new display stack position.
            pms.retval2 = OBJPMSSMESSNET.MR_StockReportDetail_Main(MainActiveForm, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
            RetRecord = pms.retval2.Item("2")

            ' Copies every cell of the returned array into pms.DispRecord, using the returned
            ' array's bounds in both dimensions, so cells outside those bounds keep their earlier
            ' contents.
            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            childform.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMSSMESSNET.MR_StockReportDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack value is also used as a row index into DispRecord to find the marker row that
        ' this report just produced.
        pms.DispStack = pms.retval2.Item("1")
        Dim JJJ As Integer = CInt(pms.retval2.Item("1"))
        Dim ARR() As String
        ' Column 0 of that row holds "|PMS|"-separated fields: field 1 is a column index and field
        ' 2 is a row index. For example, "a|PMS|5|PMS|7" reads the start date from DispRecord(7,
        ' 5) and the end date from DispRecord(7, 6).
        ARR = Split(pms.DispRecord(JJJ, 0), "|PMS|")
        JJJ = Val(ARR(2))
        CDT_Start = pms.DispRecord(JJJ, ARR(1))
        ' With Option Strict Off, the string field plus 1 is added as a number, so "5" gives
        ' column 6 rather than a concatenated "51".
        CDT_End = pms.DispRecord(JJJ, ARR(1) + 1)
        ' Writing the range back means the next report run from any of these menus starts from
        ' these dates.
        pms.cdt1 = CDT_Start
        pms.cdt2 = CDT_End
        ' Refreshes this form's display board even when the report went to a new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs the card list report with the same flow as the stock report handler, passing two empty
    ''' strings and zero as its last three arguments.
    ''' </summary>
    Public Sub mnucardlist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucardlist.Click
        On Error Resume Next
        Dim RetRecord, i, j As Object
        Dim CDT_Start As Date
        Dim CDT_End As Date


        CDT_Start = pms.cdt1
        CDT_End = pms.cdt2
        Dim OBJPMSSMESSNET As New PmsSmEssNet.PmsSmEssNet
        Dim MainActiveForm As New Extra1
        Dim childform As New Extra1
        If NewWinFlag > 0 Then
            MainActiveForm = childform
            ' The new form is passed as the report target, and only its grid receives focus in
            ' this branch.
            pms.retval2 = OBJPMSSMESSNET.MR_CardList_Main(MainActiveForm, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            childform.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMSSMESSNET.MR_CardList_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack and date-range handling below matches the other handlers, so any change to the
        ' marker row layout has to be made in all five.
        pms.DispStack = pms.retval2.Item("1")
        Dim JJJ As Integer = CInt(pms.retval2.Item("1"))
        Dim ARR() As String
        ARR = Split(pms.DispRecord(JJJ, 0), "|PMS|")
        JJJ = Val(ARR(2))
        CDT_Start = pms.DispRecord(JJJ, ARR(1))
        CDT_End = pms.DispRecord(JJJ, ARR(1) + 1)
        pms.cdt1 = CDT_Start
        pms.cdt2 = CDT_End
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs the card type report through the same load, copy and date read-back sequence.
    ''' </summary>
    Public Sub mnucardtypewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucardtypewise.Click
        On Error Resume Next
        Dim RetRecord, i, j As Object
        Dim CDT_Start As Date
        Dim CDT_End As Date


        CDT_Start = pms.cdt1
        CDT_End = pms.cdt2
        Dim OBJPMSSMESSNET As New PmsSmEssNet.PmsSmEssNet
        Dim MainActiveForm As New Extra1
        Dim childform As New Extra1
        If NewWinFlag > 0 Then
            MainActiveForm = childform
            pms.retval2 = OBJPMSSMESSNET.MR_CardTypeReport_Main(MainActiveForm, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            childform.MSHFlexGrid1.Focus()
        Else
            ' Clearing happens before the call so that the report draws onto an emptied form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMSSMESSNET.MR_CardTypeReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim JJJ As Integer = CInt(pms.retval2.Item("1"))
        Dim ARR() As String
        ' If the marker row has fewer than three fields, reading field 2 fails and is skipped, so
        ' JJJ remains the stack value.
        ARR = Split(pms.DispRecord(JJJ, 0), "|PMS|")
        JJJ = Val(ARR(2))
        CDT_Start = pms.DispRecord(JJJ, ARR(1))
        CDT_End = pms.DispRecord(JJJ, ARR(1) + 1)
        pms.cdt1 = CDT_Start
        pms.cdt2 = CDT_End
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs the EMI due list through the same sequence, with fixed empty and zero trailing
    ''' arguments.
    ''' </summary>
    Public Sub mnuemiduelist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuemiduelist.Click
        On Error Resume Next
        Dim RetRecord, i, j As Object
        Dim CDT_Start As Date
        Dim CDT_End As Date


        CDT_Start = pms.cdt1
        CDT_End = pms.cdt2
        Dim OBJPMSSMESSNET As New PmsSmEssNet.PmsSmEssNet
        Dim MainActiveForm As New Extra1
        Dim childform As New Extra1
        If NewWinFlag > 0 Then
            MainActiveForm = childform
            pms.retval2 = OBJPMSSMESSNET.MR_EmiDueList(MainActiveForm, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            childform.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMSSMESSNET.MR_EmiDueList(Me, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack is replaced only after the copy, so the copy loop above works with the stack
        ' value from before this report ran.
        pms.DispStack = pms.retval2.Item("1")
        Dim JJJ As Integer = CInt(pms.retval2.Item("1"))
        Dim ARR() As String
        ARR = Split(pms.DispRecord(JJJ, 0), "|PMS|")
        JJJ = Val(ARR(2))
        CDT_Start = pms.DispRecord(JJJ, ARR(1))
        CDT_End = pms.DispRecord(JJJ, ARR(1) + 1)
        pms.cdt1 = CDT_Start
        pms.cdt2 = CDT_End
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs the EMI listing through the same sequence as the other report handlers.
    ''' </summary>
    Public Sub mnuemilisting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuemilisting.Click
        On Error Resume Next
        Dim RetRecord, i, j As Object
        Dim CDT_Start As Date
        Dim CDT_End As Date


        CDT_Start = pms.cdt1
        CDT_End = pms.cdt2
        Dim OBJPMSSMESSNET As New PmsSmEssNet.PmsSmEssNet
        Dim MainActiveForm As New Extra1
        Dim childform As New Extra1
        If NewWinFlag > 0 Then
            MainActiveForm = childform
            pms.retval2 = OBJPMSSMESSNET.MR_EmiList(MainActiveForm, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            childform.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMSSMESSNET.MR_EmiList(Me, pms.ADOStrcnn, pms.UseReportDateUniv, CDT_Start, CDT_End, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetRecord = pms.retval2.Item("2")

            For i = LBound(RetRecord, 1) To UBound(RetRecord, 1)
                For j = LBound(RetRecord, 2) To UBound(RetRecord, 2)
                    pms.DispRecord(i, j) = RetRecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim JJJ As Integer = CInt(pms.retval2.Item("1"))
        Dim ARR() As String
        ARR = Split(pms.DispRecord(JJJ, 0), "|PMS|")
        JJJ = Val(ARR(2))
        ' If either date cell cannot be converted, that assignment is skipped and the local
        ' variable keeps the value read from pms at the start, so the shared range stays unchanged
        ' for that side.
        CDT_Start = pms.DispRecord(JJJ, ARR(1))
        CDT_End = pms.DispRecord(JJJ, ARR(1) + 1)
        pms.cdt1 = CDT_Start
        pms.cdt2 = CDT_End
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
