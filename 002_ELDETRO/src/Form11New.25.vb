' Menu handlers for the report form. The picker handlers fill Combo1 with accounts or groups and
' set a negative pms.Menu_Renamed code that marks which list is showing. Each report handler keeps
' the period in pms.cdt1 and pms.cdt2 and runs the report. Output goes either to a new Form11New
' (when NewWinFlag > 0) or to this form after clearing it. The handler then copies the returned
' grid into pms.DispRecord, sets the period stored with the returned display record, and calls
' JK_SettingDisplayBoard on the form that got the output. pms.DispStack and pms.DispRecord are
' shared state: each report call receives them and the handler writes back what it returns.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports ADODB
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hands this form to AccountLedger_Single with its other three arguments all 0.
    ''' </summary>
    Private Sub mnurptlistofopeningaccountsingle_Click()
        Call AccountLedger_Single(Me, 0, 0, 0)
    End Sub

    ' Added on 22/3/04
    Private Sub mnurptnearcomp_Click()

        On Error Resume Next  'Always required to prevent system form EOF , BOF error

        ' -9997 marks the company list; the supplier and group handlers use -9996 and -9995, so
        ' the value tells which list Combo1 holds.
        pms.Menu_Renamed = -9997           ''used in ESC key in frm11

        Combo1.Visible = True

        ' MoveFirst runs only when there are rows; on an empty recordset the loop sees EOF at once
        ' and Combo1 stays empty.
        If pms.Mytable3.RecordCount > 0 Then
            pms.Mytable3.MoveFirst()
        End If

        Combo1.Items.Clear()

        While pms.Mytable3.EOF = False
            If pms.Mytable3.Fields("accounttype").Value = 2 Then
                ' Str puts a space before a positive number, which the trims drop before Val; for
                ' pname ABC and pcode 15 the item reads "ABC    15", with the code after four
                ' spaces.
                Combo1.Items.Add(pms.Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(pms.Mytable3.Fields("pcode").Value)))))
            End If
            pms.Mytable3.MoveNext()
        End While

        Combo1.Focus()

    End Sub

    Private Sub mnurptneargroup_Click()


        On Error Resume Next

        ' -9995 marks the group list, which is read from Mytable7 rather than Mytable3.
        pms.Menu_Renamed = -9995

        If pms.Mytable7.RecordCount > 0 Then
            pms.Mytable7.MoveFirst()
        End If
        Combo1.Visible = True
        Combo1.Items.Clear()

        ' Every group is listed; there is no type filter as in the account lists.
        While pms.Mytable7.EOF = False
            Combo1.Items.Add(pms.Mytable7.Fields("groupname").Value)
            pms.Mytable7.MoveNext()
        End While

        Combo1.Focus()

    End Sub

    Private Sub mnurptnearsupplier_Click()

        On Error Resume Next

        ' Builds the same accounttype 2 list as mnurptnearcomp_Click and differs only in the -9996
        ' code, so a change to one list must be made in both.
        pms.Menu_Renamed = -9996

        Combo1.Visible = True

        If pms.Mytable3.RecordCount > 0 Then
            pms.Mytable3.MoveFirst()
        End If

        Combo1.Items.Clear()

        While pms.Mytable3.EOF = False
            If pms.Mytable3.Fields("accounttype").Value = 2 Then
                Combo1.Items.Add(pms.Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(pms.Mytable3.Fields("pcode").Value)))))
            End If
            pms.Mytable3.MoveNext()
        End While

        Combo1.Focus()

    End Sub

    ''' <summary>
    ''' Runs the stock expiry report on this form after Form11Clear has emptied it.
    ''' </summary>
    Public Sub mnurptnear_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptnear.Click
        On Error Resume Next

        Dim retval2
        Dim Mysdt1, Mysdt2 As Date
        ' The period is kept before the report runs so it can be put back afterwards.
        Mysdt1 = pms.cdt1
        Mysdt2 = pms.cdt2

        Form11Clear()
        SK_StockExpiryReport(Me, 0, True)

        ' Restores the saved period, so pms.cdt1 and pms.cdt2 hold the same values after the
        ' report as before, whatever the report did to them.
        pms.cdt1 = Mysdt1
        pms.cdt2 = Mysdt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, retval2, Me), 0)
    End Sub

    Public Sub mnurptoutbillwiseseries_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        Dim Retval2 As Object
        Dim Mysdt1, Mysdt2 As Date
        Mysdt1 = pms.cdt1
        Mysdt2 = pms.cdt2

        Dim Rptobj As PmsEssReportNet.ReportEssNet
        Rptobj = New PmsEssReportNet.ReportEssNet


        ' Both instances are created on every call, even when the output goes to this form; when
        ' NewWinFlag > 0 they are made the same form, so the focus and display-board calls reach
        ' the form that got the report.
        Dim NewFormSearch As New Form11New
        Dim NewFormSearchLast As New Form11New
        Dim RetPosArr() As String
        Dim RetPos As Integer
        ' NewWinFlag > 0 sends the report to a new window; otherwise this form is cleared, its
        ' combos are hidden and it is reused.
        If NewWinFlag > 0 Then
            NewFormSearch = NewFormSearchLast

            ' The report gets the connection string, the date mode, the period and the current
            ' DispStack and DispRecord. Index 1 of the result is the new stack position and index
            ' 2 is a 2-D array of display records.
            Retval2 = Rptobj.SK_OutStandingsBillSeriesWise_MAIN(NewFormSearchLast, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Copies the returned array cell by cell over its own bounds, so cells of
            ' pms.DispRecord outside those bounds keep their old contents.
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            NewFormSearchLast.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            Retval2 = Rptobj.SK_OutStandingsBillSeriesWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' The returned position becomes both the shared DispStack and the row that is read back
        ' below.
        pms.DispStack = Retval2(1)
        RetPos = Retval2(1)
        ' Column 0 of that row holds fields joined by |PMS|. Field 1 is the column that holds the
        ' from-date, and the to-date is in the next column. For example, "x|PMS|5" reads the dates
        ' from columns 5 and 6.
        RetPosArr = Split(pms.DispRecord(RetPos, 0), "|PMS|")
        Call SK_ResetParms()
        Mysdt1 = pms.DispRecord(RetPos, RetPosArr(1))
        ' RetPosArr(1) is a string, and + with a number adds numerically, so "5" + 1 gives 6, not
        ' "51".
        Mysdt2 = pms.DispRecord(RetPos, RetPosArr(1) + 1)
        ' The period stored with the returned record becomes the current period for later reports.
        pms.cdt1 = Mysdt1
        pms.cdt2 = Mysdt2
        ' The display board is set on the form that received the output.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewFormSearch, Me), 0)
    End Sub
    ''' <summary>
    ''' Follows the same flow as mnurptoutbillwiseseries_Click, with PurchaseReportBillCopy_Main as
    ''' the report.
    ''' </summary>
    Public Sub mnurptpurbillcopybycompany_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybycompany.Click

        ''GstPurchaseBillCopyByComp
        On Error Resume Next

        Dim Retval2 As Object
        Dim Mysdt1, Mysdt2 As Date
        Mysdt1 = pms.cdt1
        Mysdt2 = pms.cdt2

        Dim Rptobj As PmsEssReportNet.ReportEssNet
        Rptobj = New PmsEssReportNet.ReportEssNet

        Dim NewFormSearch As New Form11New
        Dim NewFormSearchLast As New Form11New
        Dim RetPosArr() As String
        Dim RetPos As Integer
        If NewWinFlag > 0 Then
            NewFormSearch = NewFormSearchLast

            Retval2 = Rptobj.PurchaseReportBillCopy_Main(NewFormSearchLast, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            NewFormSearchLast.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            Retval2 = Rptobj.PurchaseReportBillCopy_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = Retval2(1)
        RetPos = Retval2(1)
        RetPosArr = Split(pms.DispRecord(RetPos, 0), "|PMS|")
        Call SK_ResetParms()
        Mysdt1 = pms.DispRecord(RetPos, RetPosArr(1))
        Mysdt2 = pms.DispRecord(RetPos, RetPosArr(1) + 1)
        pms.cdt1 = Mysdt1
        pms.cdt2 = Mysdt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewFormSearch, Me), 0)
    End Sub
    ''' <summary>
    ''' Follows the same flow, but the report is called through CallByName with eight arguments
    ''' instead of eleven.
    ''' </summary>
    Public Sub mnurptpurbillcopybyproduct_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybyproduct.Click

        On Error Resume Next

        Dim Retval2 As Object
        Dim Mysdt1, Mysdt2 As Date
        Mysdt1 = pms.cdt1
        Mysdt2 = pms.cdt2

        Dim Rptobj As PmsEssReportNet.ReportEssNet
        Rptobj = New PmsEssReportNet.ReportEssNet

        Dim NewFormSearch As New Form11New
        Dim NewFormSearchLast As New Form11New
        Dim RetPosArr() As String
        Dim RetPos As Integer
        If NewWinFlag > 0 Then
            NewFormSearch = NewFormSearchLast

            ' CallByName finds the method by its name at run time, so renaming that method in the
            ' report class is not caught at compile time.
            Retval2 = CallByName(Rptobj, "PurchaseReportBillCopyByProduct_Fast_Main", CallType.Method, NewFormSearchLast, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            NewFormSearchLast.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            Retval2 = CallByName(Rptobj, "PurchaseReportBillCopyByProduct_Fast_Main", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Same read-back as the other handlers: field 1 of the |PMS| list in column 0 gives the
        ' from-date column, and the next column gives the to-date.
        pms.DispStack = Retval2(1)
        RetPos = Retval2(1)
        RetPosArr = Split(pms.DispRecord(RetPos, 0), "|PMS|")
        Call SK_ResetParms()
        Mysdt1 = pms.DispRecord(RetPos, RetPosArr(1))
        Mysdt2 = pms.DispRecord(RetPos, RetPosArr(1) + 1)
        pms.cdt1 = Mysdt1
        pms.cdt2 = Mysdt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewFormSearch, Me), 0)
    End Sub
    ''' <summary>
    ''' Follows the same flow again, calling PurchaseReportBillCopyByProductDatewise_Fast by name.
    ''' </summary>
    Public Sub mnurptpurbillcopybyproductdetail_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybyproductdetail.Click

        On Error Resume Next

        Dim Retval2 As Object
        Dim Mysdt1, Mysdt2 As Date
        Mysdt1 = pms.cdt1
        Mysdt2 = pms.cdt2

        Dim Rptobj As PmsEssReportNet.ReportEssNet
        Rptobj = New PmsEssReportNet.ReportEssNet

        Dim NewFormSearch As New Form11New
        Dim NewFormSearchLast As New Form11New
        Dim RetPosArr() As String
        Dim RetPos As Integer
        If NewWinFlag > 0 Then
            NewFormSearch = NewFormSearchLast

            ' Takes the same eight arguments as the by-product report, and its result has the same
            ' shape: index 1 is the stack position and index 2 the records.
            Retval2 = CallByName(Rptobj, "PurchaseReportBillCopyByProductDatewise_Fast", CallType.Method, NewFormSearchLast, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            NewFormSearchLast.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            Retval2 = CallByName(Rptobj, "PurchaseReportBillCopyByProductDatewise_Fast", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, Mysdt1, Mysdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            For I = LBound(Retval2(2), 1) To UBound(Retval2(2), 1)
                For J = LBound(Retval2(2), 2) To UBound(Retval2(2), 2)
                    pms.DispRecord(I, J) = Retval2(2)(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = Retval2(1)
        RetPos = Retval2(1)
        RetPosArr = Split(pms.DispRecord(RetPos, 0), "|PMS|")
        Call SK_ResetParms()
        Mysdt1 = pms.DispRecord(RetPos, RetPosArr(1))
        Mysdt2 = pms.DispRecord(RetPos, RetPosArr(1) + 1)
        pms.cdt1 = Mysdt1
        pms.cdt2 = Mysdt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewFormSearch, Me), 0)
    End Sub
End Class
