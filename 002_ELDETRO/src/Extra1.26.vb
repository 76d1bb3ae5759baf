' Three report menu handlers share one flow: each passes the current date range, the connection
' string and the shared DispStack and DispRecord arrays to one PmsSmEssNet report method. The
' report goes either into a newly created Extra1 form or into this form after it is cleared. Each
' handler then copies the returned grid back into DispRecord. It reads the stack index from the
' result, parses the record at that index to find the row and column holding a date pair, and
' stores that pair in cdt1 and cdt2. Because On Error Resume Next is active, a failing step is
' skipped and later steps run on whatever state already exists.
Option Strict Off
Option Explicit On
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form

    Public Sub mnurptotherreportpurbatchdiff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportpurbatchdiff.Click
        ' Any run-time error is skipped silently. If the report call fails, for example, retval2
        ' keeps its earlier value and the copy and date steps below work on that.
        On Error Resume Next

        Dim h As System.Object
        Dim cntr1 As System.Object
        Dim cntr2 As System.Object

        Dim vfrom_Renamed As Date
        Dim vto_Renamed As Date
        ' The locals start from the shared range cdt1 and cdt2 and are later reloaded from
        ' DispRecord before being written back.
        vfrom_Renamed = cdt1
        vto_Renamed = cdt2
        Dim myobject As New PmsSmEssNet.PmsSmEssNet


        Dim mycls As New Extra1
        Dim mycls2 As New Extra1

        Dim cntr3 As Object
        Dim cntr4 As Object
        ' A positive NewWinFlag sends output to a new Extra1 instance. Otherwise this form is
        ' cleared and its two combos are hidden before the report fills it.
        If NewWinFlag > 0 Then
            ' After this assignment mycls and mycls2 refer to the same new form, so the report
            ' fills the form whose grid is focused below.
            mycls = mycls2

            retval2 = myobject.Sk_MainWithDetailCompare_main(mycls, ADOStrcnn, UseReportDateUniv, vfrom_Renamed, vto_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Item "2" is treated as a 2-D array. Its own lower and upper bounds in each dimension
            ' drive the copy, so DispRecord must cover at least the same index range.
            h = retval2.Item("2")
            For cntr1 = LBound(CType(h, System.Array), 1) To UBound(CType(h, System.Array), 1)
                For cntr2 = LBound(CType(h, System.Array), 2) To UBound(CType(h, System.Array), 2)
                    DispRecord(cntr1, cntr2) = h(cntr1, cntr2)
                Next
            Next
            mycls2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = myobject.Sk_MainWithDetailCompare_main(Me, ADOStrcnn, UseReportDateUniv, vfrom_Renamed, vto_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            h = retval2.Item("2")
            For cntr3 = LBound(CType(h, System.Array), 1) To UBound(CType(h, System.Array), 1)
                For cntr4 = LBound(CType(h, System.Array), 2) To UBound(CType(h, System.Array), 2)
                    DispRecord(cntr3, cntr4) = h(cntr3, cntr4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" serves both as the new DispStack and, below, as the row of DispRecord that
        ' holds the location string.
        DispStack = retval2.Item("1")

        Dim k As Integer
        Dim temparray() As String
        k = retval2.Item("1")
        ' Example: if DispRecord(k, 0) is "x|PMS|3|PMS|7", the parts are "x", "3" and "7". The row
        ' becomes 7 and the dates come from columns 3 and 4, because "3" + 1 adds numerically when
        ' Option Strict is off.
        temparray = Split(DispRecord(k, 0), "|PMS|")
        k = Val(temparray(2))
        vfrom_Renamed = DispRecord(k, temparray(1))
        vto_Renamed = DispRecord(k, temparray(1) + 1)
        ' Writing the parsed pair back means the next report run starts from this range.
        cdt1 = vfrom_Renamed
        cdt2 = vto_Renamed

        ' The board is refreshed for this form even when the report went to the new window.
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow as the handler above, with the report produced by SK_Reconcile_main.
    ''' </summary>
    Public Sub mnurptotherreportreconcile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportreconcile.Click
        On Error Resume Next

        Dim h As System.Object
        Dim cntr1 As System.Object
        Dim cntr2 As System.Object

        Dim vfrom_Renamed As Date
        Dim vto_Renamed As Date
        vfrom_Renamed = cdt1
        vto_Renamed = cdt2
        Dim myobject As New PmsSmEssNet.PmsSmEssNet


        Dim mycls As New Extra1
        Dim mycls2 As New Extra1

        Dim cntr3 As Object
        Dim cntr4 As Object
        If NewWinFlag > 0 Then
            mycls = mycls2

            ' The new form, not this one, receives the report output, while the results still
            ' update this form's shared arrays.
            retval2 = myobject.SK_Reconcile_main(mycls, ADOStrcnn, UseReportDateUniv, vfrom_Renamed, vto_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            h = retval2.Item("2")
            For cntr1 = LBound(CType(h, System.Array), 1) To UBound(CType(h, System.Array), 1)
                For cntr2 = LBound(CType(h, System.Array), 2) To UBound(CType(h, System.Array), 2)
                    DispRecord(cntr1, cntr2) = h(cntr1, cntr2)
                Next
            Next
            mycls2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = myobject.SK_Reconcile_main(Me, ADOStrcnn, UseReportDateUniv, vfrom_Renamed, vto_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            h = retval2.Item("2")
            For cntr3 = LBound(CType(h, System.Array), 1) To UBound(CType(h, System.Array), 1)
                For cntr4 = LBound(CType(h, System.Array), 2) To UBound(CType(h, System.Array), 2)
                    DispRecord(cntr3, cntr4) = h(cntr3, cntr4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim k As Integer
        Dim temparray() As String
        k = retval2.Item("1")
        ' The record at the stack index must contain at least three "|PMS|"-separated parts.
        ' Otherwise the indexing fails and, under Resume Next, the dates keep their previous
        ' values.
        temparray = Split(DispRecord(k, 0), "|PMS|")
        k = Val(temparray(2))
        vfrom_Renamed = DispRecord(k, temparray(1))
        vto_Renamed = DispRecord(k, temparray(1) + 1)
        cdt1 = vfrom_Renamed
        cdt2 = vto_Renamed

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow again, with the report produced by Sk_RemarksReport_160510_MAIN.
    ''' </summary>
    Public Sub mnurptotherreportremarksrpt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportremarksrpt.Click
        On Error Resume Next

        Dim h As System.Object
        Dim cntr1 As System.Object
        Dim cntr2 As System.Object

        Dim vfrom_Renamed As Date
        Dim vto_Renamed As Date
        vfrom_Renamed = cdt1
        vto_Renamed = cdt2
        Dim myobject As New PmsSmEssNet.PmsSmEssNet


        Dim mycls As New Extra1
        Dim mycls2 As New Extra1

        Dim cntr3 As Object
        Dim cntr4 As Object
        If NewWinFlag > 0 Then
            mycls = mycls2

            retval2 = myobject.Sk_RemarksReport_160510_MAIN(mycls, ADOStrcnn, UseReportDateUniv, vfrom_Renamed, vto_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            h = retval2.Item("2")
            For cntr1 = LBound(CType(h, System.Array), 1) To UBound(CType(h, System.Array), 1)
                For cntr2 = LBound(CType(h, System.Array), 2) To UBound(CType(h, System.Array), 2)
                    DispRecord(cntr1, cntr2) = h(cntr1, cntr2)
                Next
            Next
            mycls2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' In the same-window branch the report writes into Me, which was just cleared by
            ' Extra1Clear.
            retval2 = myobject.Sk_RemarksReport_160510_MAIN(Me, ADOStrcnn, UseReportDateUniv, vfrom_Renamed, vto_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            h = retval2.Item("2")
            For cntr3 = LBound(CType(h, System.Array), 1) To UBound(CType(h, System.Array), 1)
                For cntr4 = LBound(CType(h, System.Array), 2) To UBound(CType(h, System.Array), 2)
                    DispRecord(cntr3, cntr4) = h(cntr3, cntr4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        Dim k As Integer
        Dim temparray() As String
        k = retval2.Item("1")
        ' The field at index 1 is the start-date column and index 2 is the row, so the end date
        ' always sits one column to the right.
        temparray = Split(DispRecord(k, 0), "|PMS|")
        k = Val(temparray(2))
        vfrom_Renamed = DispRecord(k, temparray(1))
        vto_Renamed = DispRecord(k, temparray(1) + 1)
        cdt1 = vfrom_Renamed
        cdt2 = vto_Renamed

        JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
