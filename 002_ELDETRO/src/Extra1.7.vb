Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the cash flow report, then reads the report's period back from the display record.
    ''' </summary>
    Public Sub mnurptacccashflow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptacccashflow.Click

        ' Under On Error Resume Next, a failing statement is skipped and the handler continues
        ' with the next one.
        On Error Resume Next
        Dim da As Object
        Dim no As Object
        Dim ds As Object
        Dim sdate1 As Date
        Dim edate1 As Date
        Dim SM_Reports As PmsSmEssNet.PmsSmEssNet
        SM_Reports = New PmsSmEssNet.PmsSmEssNet


        Dim m1 As Integer
        ' The period comes from the shared pms.cdt1/pms.cdt2, so it is whatever the last report
        ' handler wrote back at its end.
        sdate1 = pms.cdt1
        edate1 = pms.cdt2
        Dim f0 As New Extra1
        Dim f1 As New Extra1
        If NewWinFlag > 0 Then
            ' After this assignment f0 and f1 refer to the same new form, so the form the report
            ' fills is the one focused below.
            f0 = f1
            pms.retval2 = SM_Reports.Sk_CashFlow_240310_main(f0, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            da = pms.retval2.Item("2")
            ' Copies item "2" cell by cell using its own bounds. pms.DispRecord cells outside
            ' those bounds keep their old values.
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            f1.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form and hiding both combos happens only when the report is drawn into
            ' this form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = SM_Reports.Sk_CashFlow_240310_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Item "1" is stored as the new display stack and is also used just below as the row
        ' index.
        pms.DispStack = pms.retval2.Item("1")

        m1 = pms.retval2.Item("1")
        Dim MenuCode1() As String

        ' For example, if that cell holds "x|PMS|3|PMS|7", MenuCode1 is {"x","3","7"}. Row 7 is
        ' read next, with the start date in column 3 and the end date in column 4.
        MenuCode1 = Split(pms.DispRecord(m1, 0), "|PMS|")
        m1 = Val(MenuCode1(2))
        sdate1 = pms.DispRecord(m1, MenuCode1(1))
        ' MenuCode1(1) is a string, so + 1 relies on VB converting it to a number: "3" + 1 gives
        ' 4, not "31".
        edate1 = pms.DispRecord(m1, MenuCode1(1) + 1)
        ' Writing the dates back makes the next report open with the same period.
        pms.cdt1 = sdate1
        pms.cdt2 = edate1
        ' This refreshes this form even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Follows the same flow as the cash flow handler but calls ledgerpartywise_Main_p, which takes
    ''' no trailing numeric argument.
    ''' </summary>
    Public Sub mnurptaccLedgerProdDetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccLedgerProdDetail.Click

        On Error Resume Next
        Dim da As Object
        Dim no As Object
        Dim ds As Object
        Dim sdate1 As Date
        Dim edate1 As Date
        Dim SM_Reports As PmsSmEssNet.PmsSmEssNet
        SM_Reports = New PmsSmEssNet.PmsSmEssNet

        sdate1 = pms.cdt1
        edate1 = pms.cdt2
        Dim m1 As Integer
        Dim f0 As New Extra1
        Dim f1 As New Extra1
        If NewWinFlag > 0 Then
            f0 = f1
            pms.retval2 = SM_Reports.ledgerpartywise_Main_p(f0, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            f1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = SM_Reports.ledgerpartywise_Main_p(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")

        m1 = pms.retval2.Item("1")
        Dim MenuCode1() As String

        MenuCode1 = Split(pms.DispRecord(m1, 0), "|PMS|")
        m1 = Val(MenuCode1(2))
        sdate1 = pms.DispRecord(m1, MenuCode1(1))
        edate1 = pms.DispRecord(m1, MenuCode1(1) + 1)
        pms.cdt1 = sdate1
        pms.cdt2 = edate1
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow as the cash flow handler, calling SK_VoucherReportCheque_MAIN with the
    ''' same arguments.
    ''' </summary>
    Public Sub mnurptaccountschequedet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountschequedet.Click

        On Error Resume Next
        Dim da As Object
        Dim no As Object
        Dim ds As Object
        Dim sdate1 As Date
        Dim edate1 As Date
        Dim SM_Reports As PmsSmEssNet.PmsSmEssNet
        SM_Reports = New PmsSmEssNet.PmsSmEssNet


        Dim m1 As Integer

        sdate1 = pms.cdt1
        edate1 = pms.cdt2

        Dim f0 As New Extra1
        Dim f1 As New Extra1
        If NewWinFlag > 0 Then
            f0 = f1
            pms.retval2 = SM_Reports.SK_VoucherReportCheque_MAIN(f0, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            f1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = SM_Reports.SK_VoucherReportCheque_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")

        m1 = pms.retval2.Item("1")
        Dim MenuCode1() As String

        MenuCode1 = Split(pms.DispRecord(m1, 0), "|PMS|")
        m1 = Val(MenuCode1(2))
        sdate1 = pms.DispRecord(m1, MenuCode1(1))
        edate1 = pms.DispRecord(m1, MenuCode1(1) + 1)
        pms.cdt1 = sdate1
        pms.cdt2 = edate1
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Public Sub mnurptaccountsformd11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsformd11.Click

        On Error Resume Next
        ' Stores -170 in the shared pms.Menu_Renamed before filling the combo; the other menu
        ' handlers store their own codes.
        pms.Menu_Renamed = -170
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False

        ' Both combos are first hidden, then Combo1 alone is shown again.
        Combo1.Visible = True

        ' MoveFirst runs only when rows exist. The loop stops on EOF, so an empty table leaves
        ' Combo1 empty.
        If pms.Mytable3.RecordCount > 0 Then pms.Mytable3.MoveFirst()
        Combo1.Items.Clear()
        Do While pms.Mytable3.EOF = False
            ' Only rows with accounttype 1 are listed. Str gives a positive code a leading space,
            ' which the trims remove, so an item reads like "name    12" with four spaces.
            If pms.Mytable3.Fields("accounttype").Value = 1 Then Combo1.Items.Add((pms.Mytable3.Fields("pname").Value & "    " & LTrim(RTrim(Str(pms.Mytable3.Fields("pcode").Value)))))
            pms.Mytable3.MoveNext()
        Loop
        Combo1.Focus()

    End Sub
    Public Sub mnurptaccountsformd11detail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsformd11detail.Click

        On Error Resume Next
        ' Stores -1164 in the shared pms.Menu_Renamed.
        pms.Menu_Renamed = -1164
        Extra1Clear()
        Combo1.Visible = True
        Combo2.Visible = False
        ' The table is qualified by pms.fileName. Only parties with accounttype 1, status
        ' 'Continue' and a non-blank bstno are selected.
        pms.mytemp = pms.Db.OpenRecordset("select party.*  from " & pms.fileName & ".party where accounttype = 1 and status='Continue' and len(ltrim(rtrim(bstno)))>0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Combo1.Items.Clear()
        If pms.mytemp.RecordCount > 0 Then pms.mytemp.MoveFirst()
        Do While pms.mytemp.EOF = False
            Combo1.Items.Add((pms.mytemp.Fields("Pname").Value & "   " & LTrim(RTrim(Str(pms.mytemp.Fields("pcode").Value)))))
            pms.mytemp.MoveNext()
        Loop
        Combo1.Focus()
    End Sub

    ''' <summary>
    ''' Runs no report and fills no combo: it only stores -160 and resets the form.
    ''' </summary>
    Public Sub mnurptaccountsformrt1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsformrt1.Click
        On Error Resume Next
        pms.Menu_Renamed = -160
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub

    Public Sub mnurptaccountsformrt2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsformrt2.Click
        On Error Resume Next
        pms.Menu_Renamed = -150
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    ''' <summary>
    ''' Follows the same flow as the cash flow handler, calling TrailBalanceHqtr_Main.
    ''' </summary>
    Public Sub mnurptaccountshead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountshead.Click

        On Error Resume Next
        Dim da As Object
        Dim no As Object
        Dim ds As Object
        Dim sdate1 As Date
        Dim edate1 As Date
        Dim SM_Reports As PmsSmEssNet.PmsSmEssNet
        SM_Reports = New PmsSmEssNet.PmsSmEssNet

        Dim m1 As Integer

        sdate1 = pms.cdt1
        edate1 = pms.cdt2

        Dim f0 As New Extra1
        Dim f1 As New Extra1
        If NewWinFlag > 0 Then
            f0 = f1
            ' The trailing 0 matches the extra argument given to the cash flow and cheque
            ' routines.
            pms.retval2 = SM_Reports.TrailBalanceHqtr_Main(f0, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            f1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = SM_Reports.TrailBalanceHqtr_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sdate1, edate1, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            da = pms.retval2.Item("2")
            For no = LBound(da, 1) To UBound(da, 1)
                For ds = LBound(da, 2) To UBound(da, 2)
                    pms.DispRecord(no, ds) = da(no, ds)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")

        m1 = pms.retval2.Item("1")
        Dim MenuCode1() As String

        ' The first cell of the row named by item "1" holds "|PMS|"-separated fields. The third
        ' field is the row holding the dates, and the second is the column of the start date.
        MenuCode1 = Split(pms.DispRecord(m1, 0), "|PMS|")
        m1 = Val(MenuCode1(2))
        sdate1 = pms.DispRecord(m1, MenuCode1(1))
        edate1 = pms.DispRecord(m1, MenuCode1(1) + 1)
        pms.cdt1 = sdate1
        pms.cdt2 = edate1
        ' The refresh runs last, after cdt1/cdt2 have been updated.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
