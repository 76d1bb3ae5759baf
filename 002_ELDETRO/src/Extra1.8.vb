' Five menu handlers run an accounts report and load its result into the form's shared display
' state. Each reads the current date range from cdt1 and cdt2 and sends it to a report routine on
' a new PmsSmEssNet object. The target is either a fresh Extra1 or this form after it is cleared.
' The returned grid is copied into DispRecord, and DispStack is taken from the result's "1" item.
' The row it points to supplies the dates written back to cdt1 and cdt2 before
' JK_SettingDisplayBoard refreshes this form.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the report through SK_HeadQtrOutstandings_NOV2009_main and leaves DispRecord,
    ''' DispStack, cdt1 and cdt2 updated from its result.
    ''' </summary>
    Public Sub mnurptaccountsheadsumm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsheadsumm.Click
        ' If any statement raises an error, it is skipped and the rest of the handler still runs
        ' with whatever values were already set.
        On Error Resume Next

        Dim k As Object
        Dim IC As Object
        Dim JC As Object

        Dim DayMarkFlg As Date
        Dim DayMarkTo As Date


        ' The incoming range comes from the shared cdt1 and cdt2, so each report starts from the
        ' dates the previous one stored.
        DayMarkFlg = cdt1
        DayMarkTo = cdt2


        Dim SmObj As New PmsSmEssNet.PmsSmEssNet()
        ' Both forms are constructed on every click. Only NewForm is used, and only when
        ' NewWinFlag is above zero.
        Dim ToForm As New Extra1
        Dim NewForm As New Extra1

        If NewWinFlag > 0 Then

            ToForm = NewForm


            ' DispStack and DispRecord go in with their current values. The result is read by the
            ' keys "1" and "2".
            retval2 = SmObj.SK_HeadQtrOutstandings_NOV2009_main(ToForm, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            ' The copy runs over both dimensions using the returned array's own bounds. An array
            ' with rows 0 to 4 and columns 0 to 2 fills DispRecord(0..4, 0..2), and cells outside
            ' that range keep their earlier contents.
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC


            NewForm.MSHFlexGrid1.Focus()
        Else
            ' In the same-window case, this form is cleared and both combos are hidden before the
            ' report routine is given Me.
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmObj.SK_HeadQtrOutstandings_NOV2009_main(Me, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC

            MSHFlexGrid1.Focus()

        End If

        ' Item "1" is taken as the new stack position and must fit in a Short.
        DispStack = CShort(retval2.Item("1"))

        Dim DtParam() As String
        Dim kconf As Integer
        kconf = CInt(retval2.Item("1"))
        ' Item "1" also indexes the row whose column 0 holds "|PMS|"-separated parameters. For
        ' "a|PMS|3|PMS|7", DtParam is {"a","3","7"} and kconf becomes 7. A non-numeric third part
        ' makes Val return 0.
        DtParam = Split(DispRecord(kconf, 0), "|PMS|")
        kconf = Val(DtParam(2))

        DayMarkFlg = CType(DispRecord(kconf, CInt(DtParam(1))), Date)
        ' The dates come from two adjacent cells of that row. With DtParam(1) = "3", the string is
        ' added to 1 as a number, so the dates are read from columns 3 and 4.
        DayMarkTo = CType(DispRecord(kconf, CInt(DtParam(1) + 1)), Date)

        ' Storing the dates back means the next handler call, or any other reader of cdt1 and
        ' cdt2, sees the range recorded in the report's own parameter row.
        cdt1 = DayMarkFlg
        cdt2 = DayMarkTo

        ' Runs with Me and 0 in both branches, after DispRecord and DispStack have been updated.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same sequence as the outstandings handler, but the data comes from
    ''' SK_PartySaleTranSferOutReport_Main.
    ''' </summary>
    Public Sub mnurptaccountspartybilldetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountspartybilldetail.Click
        On Error Resume Next

        Dim k As Object
        Dim IC As Object
        Dim JC As Object

        Dim DayMarkFlg As Date
        Dim DayMarkTo As Date


        DayMarkFlg = cdt1
        DayMarkTo = cdt2


        Dim SmObj As New PmsSmEssNet.PmsSmEssNet()
        Dim ToForm As New Extra1
        Dim NewForm As New Extra1

        If NewWinFlag > 0 Then

            ToForm = NewForm


            ' The new form is passed as the report target, so the routine fills that form while
            ' DispRecord here still receives the copied array.
            retval2 = SmObj.SK_PartySaleTranSferOutReport_Main(ToForm, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC


            NewForm.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmObj.SK_PartySaleTranSferOutReport_Main(Me, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC

            MSHFlexGrid1.Focus()

        End If

        DispStack = CShort(retval2.Item("1"))

        Dim DtParam() As String
        Dim kconf As Integer
        kconf = CInt(retval2.Item("1"))
        DtParam = Split(DispRecord(kconf, 0), "|PMS|")
        kconf = Val(DtParam(2))

        ' Column DtParam(1) of row kconf holds the start date and the next column holds the end
        ' date. CType fails on a cell that cannot become a Date, and that line is then skipped.
        DayMarkFlg = CType(DispRecord(kconf, CInt(DtParam(1))), Date)
        DayMarkTo = CType(DispRecord(kconf, CInt(DtParam(1) + 1)), Date)

        cdt1 = DayMarkFlg
        cdt2 = DayMarkTo

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, using SalesRegisterPartyDetail_Main as the report routine.
    ''' </summary>
    Public Sub mnurptaccountspartydetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountspartydetail.Click
        On Error Resume Next

        Dim k As Object
        Dim IC As Object
        Dim JC As Object

        Dim DayMarkFlg As Date
        Dim DayMarkTo As Date


        DayMarkFlg = cdt1
        DayMarkTo = cdt2


        Dim SmObj As New PmsSmEssNet.PmsSmEssNet()
        Dim ToForm As New Extra1
        Dim NewForm As New Extra1

        If NewWinFlag > 0 Then

            ToForm = NewForm


            ' The trailing "", "" and 0 are the same fixed values passed by every handler here.
            retval2 = SmObj.SalesRegisterPartyDetail_Main(ToForm, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC


            NewForm.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmObj.SalesRegisterPartyDetail_Main(Me, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC

            MSHFlexGrid1.Focus()

        End If

        DispStack = CShort(retval2.Item("1"))

        Dim DtParam() As String
        Dim kconf As Integer
        kconf = CInt(retval2.Item("1"))
        ' DispRecord(kconf, 0) must contain at least two separators, or DtParam(2) is out of
        ' range.
        DtParam = Split(DispRecord(kconf, 0), "|PMS|")
        kconf = Val(DtParam(2))

        DayMarkFlg = CType(DispRecord(kconf, CInt(DtParam(1))), Date)
        DayMarkTo = CType(DispRecord(kconf, CInt(DtParam(1) + 1)), Date)

        cdt1 = DayMarkFlg
        cdt2 = DayMarkTo

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, using SalesRegister_main as the report routine.
    ''' </summary>
    Public Sub mnurptaccountspartydetailmultidisc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountspartydetailmultidisc.Click
        On Error Resume Next

        Dim k As Object
        Dim IC As Object
        Dim JC As Object

        Dim DayMarkFlg As Date
        Dim DayMarkTo As Date


        DayMarkFlg = cdt1
        DayMarkTo = cdt2


        Dim SmObj As New PmsSmEssNet.PmsSmEssNet()
        Dim ToForm As New Extra1
        Dim NewForm As New Extra1

        If NewWinFlag > 0 Then

            ToForm = NewForm


            ' If retval2 has no "2" item, IC stays Nothing and the copy loops below do nothing
            ' useful.
            retval2 = SmObj.SalesRegister_main(ToForm, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC


            NewForm.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmObj.SalesRegister_main(Me, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC

            ' Focus goes to this form's grid, while the new-window branch focuses NewForm's grid
            ' instead.
            MSHFlexGrid1.Focus()

        End If

        DispStack = CShort(retval2.Item("1"))

        Dim DtParam() As String
        Dim kconf As Integer
        kconf = CInt(retval2.Item("1"))
        DtParam = Split(DispRecord(kconf, 0), "|PMS|")
        kconf = Val(DtParam(2))

        DayMarkFlg = CType(DispRecord(kconf, CInt(DtParam(1))), Date)
        DayMarkTo = CType(DispRecord(kconf, CInt(DtParam(1) + 1)), Date)

        cdt1 = DayMarkFlg
        cdt2 = DayMarkTo

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, using PurchaseRegisterSingleCompany_Main as the report routine.
    ''' </summary>
    Public Sub mnurptaccountspartydetailpur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountspartydetailpur.Click
        On Error Resume Next

        Dim k As Object
        Dim IC As Object
        Dim JC As Object

        Dim DayMarkFlg As Date
        Dim DayMarkTo As Date


        DayMarkFlg = cdt1
        DayMarkTo = cdt2


        Dim SmObj As New PmsSmEssNet.PmsSmEssNet()
        Dim ToForm As New Extra1
        Dim NewForm As New Extra1

        If NewWinFlag > 0 Then

            ToForm = NewForm


            ' The target form, connection string, report-date setting, dates, display state and
            ' login operator are passed in the same order as in the other handlers.
            retval2 = SmObj.PurchaseRegisterSingleCompany_Main(ToForm, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC


            NewForm.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmObj.PurchaseRegisterSingleCompany_Main(Me, ADOStrcnn, UseReportDateUniv, DayMarkFlg, DayMarkTo, DispStack, DispRecord, LoginOperator, "", "", 0)

            IC = CType(retval2.Item("2"), Object)
            For JC = LBound(IC, 1) To UBound(IC, 1)
                For k = LBound(IC, 2) To UBound(IC, 2)
                    DispRecord(JC, k) = IC(JC, k)
                Next k
            Next JC

            MSHFlexGrid1.Focus()

        End If

        DispStack = CShort(retval2.Item("1"))

        Dim DtParam() As String
        Dim kconf As Integer
        ' kconf first holds the stack index from item "1" and is then reused for the row number
        ' parsed from DtParam(2).
        kconf = CInt(retval2.Item("1"))
        DtParam = Split(DispRecord(kconf, 0), "|PMS|")
        kconf = Val(DtParam(2))

        DayMarkFlg = CType(DispRecord(kconf, CInt(DtParam(1))), Date)
        DayMarkTo = CType(DispRecord(kconf, CInt(DtParam(1) + 1)), Date)

        cdt1 = DayMarkFlg
        cdt2 = DayMarkTo

        ' The display board is refreshed last, after cdt1 and cdt2 hold the range taken from the
        ' report.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
