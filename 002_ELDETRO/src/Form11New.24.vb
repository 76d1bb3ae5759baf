' Runs ready-made reports from the PmsEssReportNet and PmsEssReport2Net report objects for several
' menu commands. Output goes either to a new Form11New window (when NewWinFlag > 0) or to this
' form after it is cleared. Each report handler follows one sequence: copy the shared date range,
' call the report's Main method with the target form, the connection string, the dates,
' pms.DispStack and pms.DispRecord, copy the array returned under key "2" into pms.DispRecord,
' then take key "1" as the new stack level. That level's header row gives the columns holding the
' report's dates, which are written back to pms.cdt1 and pms.cdt2 before JK_SettingDisplayBoard
' refreshes the target form. A separate routine fills Combo1 with account groups from
' pms.Mytable20.
Imports PmsEssReportNet
Imports PmsEssReport2Net

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost



    ''' <summary>
    ''' Shared by the inventory dump menu commands; pmsUseFastMode picks the fast report method or
    ''' the standard one.
    ''' </summary>
    Private Sub PmsRunInventoryDumpListReport(ByVal pmsUseFastMode As Boolean)

        ' With On Error Resume Next, a failing step (a missing key, an empty result, a bad
        ' conversion) is skipped and the remaining steps still run on whatever values are left.
        On Error Resume Next
        Dim j, i As Object
        Dim Temp As Object
        Dim pmscdt1, pmscdt2 As Date
        pmscdt1 = pms.cdt1
        pmscdt2 = pms.cdt2

        Dim ResultSetEss9 As New PmsEssReportNet.ReportEssNet
        ' Two forms are always created; in new-window mode FrmSelect9 is pointed at FrmSelect9a,
        ' so the report, the focus call and the final display-board call all act on one window.
        Dim FrmSelect9 As New Form11New
        Dim FrmSelect9a As New Form11New
        If NewWinFlag > 0 Then
            FrmSelect9 = FrmSelect9a

            If pmsUseFastMode = True Then
                ' The fast method is called by name at run time through CallByName, with seven
                ' arguments instead of the twelve passed to the standard method.
                pms.retval2 = CallByName(ResultSetEss9, "SK_StockDumpReportDatewise_Fast_MAIN", CallType.Method, FrmSelect9, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = ResultSetEss9.SK_StockDumpReportDatewise_MAIN(FrmSelect9, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, True)
            End If


            ' Key "2" holds the report's two-dimensional record array; it is copied element by
            ' element using its own bounds, so pms.DispRecord must be at least that large in both
            ' dimensions.
            Temp = pms.retval2.Item("2")
            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)


                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j

            FrmSelect9a.MSHFlexGrid1.Focus()
        Else


            ' Form11Clear resets this form before the report writes into it, and the two combos
            ' are hidden because they belong to other selection steps.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False


            If pmsUseFastMode = True Then
                pms.retval2 = CallByName(ResultSetEss9, "SK_StockDumpReportDatewise_Fast_MAIN", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, pmscdt1, pmscdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = ResultSetEss9.SK_StockDumpReportDatewise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pmscdt1, pmscdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, True)
            End If


            Temp = pms.retval2.Item("2")

            ' Only this branch checks for a missing result before copying; with Nothing, LBound
            ' would fail and the loop would be skipped under Resume Next.
            If Not Temp Is Nothing Then


                For j = LBound(Temp, 1) To UBound(Temp, 1)
                    For i = LBound(Temp, 2) To UBound(Temp, 2)

                        pms.DispRecord(j, i) = Temp(j, i)
                    Next i
                Next j
            End If
            MSHFlexGrid1.Focus()
        End If


        ' Key "1" is the stack level the report filled; it becomes the current display level and
        ' also the row index of that level's header entry.
        pms.DispStack = CShort(pms.retval2.Item("1"))
        Dim Dispcount1 As Integer = CInt(pms.retval2.Item("1"))
        ' The header cell in column 0 is a "|PMS|"-separated string whose second field is a column
        ' number; for a header "a|PMS|5", FldArr(1) is "5".
        Dim FldArr() As String = Split(pms.DispRecord(Dispcount1, 0), "|PMS|")

        ' Continuing the example, "5" + 1 converts to the number 6, so the start date comes from
        ' column 5 and the end date from column 6 of the header row.
        pmscdt1 = pms.DispRecord(Dispcount1, FldArr(1))
        pmscdt2 = pms.DispRecord(Dispcount1, FldArr(1) + 1)

        ' Writing the dates back lets the next report or menu command start from the range the
        ' report actually used.
        pms.cdt1 = pmscdt1
        pms.cdt2 = pmscdt2
        ' IIf evaluates both operands and then passes either the new window or this form to the
        ' display-board setup.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmSelect9, Me), 0)
    End Sub

    ''' <summary>
    ''' Same sequence as the inventory dump report, for the bill report; both branches pass the
    ''' copied date values rather than pms.cdt1 and pms.cdt2.
    ''' </summary>
    Sub mnurptheadbill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptheadbill.Click

        On Error Resume Next
        Dim j, i As Object
        Dim Temp As Object
        Dim pmscdt1, pmscdt2 As Date
        pmscdt1 = pms.cdt1
        pmscdt2 = pms.cdt2

        Dim ResultSetEss9 As New PmsEssReportNet.ReportEssNet
        Dim FrmSelect9 As New Form11New
        Dim FrmSelect9a As New Form11New
        If NewWinFlag > 0 Then
            FrmSelect9 = FrmSelect9a


            pms.retval2 = ResultSetEss9.SaleReportBillDistrict_Main(FrmSelect9, pms.ADOStrcnn, pms.UseReportDateUniv, pmscdt1, pmscdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)


            ' Unlike the inventory dump's same-window branch, neither branch here checks for an
            ' empty result before the copy.
            Temp = pms.retval2.Item("2")
            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)


                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j

            FrmSelect9a.MSHFlexGrid1.Focus()
        Else


            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = ResultSetEss9.SaleReportBillDistrict_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pmscdt1, pmscdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Temp = pms.retval2.Item("2")

            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)

                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j
            MSHFlexGrid1.Focus()
        End If


        pms.DispStack = CShort(pms.retval2.Item("1"))
        Dim Dispcount1 As Integer = CInt(pms.retval2.Item("1"))
        Dim FldArr() As String = Split(pms.DispRecord(Dispcount1, 0), "|PMS|")

        pmscdt1 = pms.DispRecord(Dispcount1, FldArr(1))
        pmscdt2 = pms.DispRecord(Dispcount1, FldArr(1) + 1)
        pms.cdt1 = pmscdt1
        pms.cdt2 = pmscdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmSelect9, Me), 0)
    End Sub

    ''' <summary>
    ''' District-product report from the second report library; it passes pms.cdt1 and pms.cdt2
    ''' directly, which hold the same values as the copies made just above.
    ''' </summary>
    Sub mnurptheadproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptheadproduct.Click

        On Error Resume Next
        Dim j, i As Object
        Dim Temp As Object
        Dim pmscdt1, pmscdt2 As Date
        pmscdt1 = pms.cdt1
        pmscdt2 = pms.cdt2

        Dim ResultSetEss2 As New PmsEssReport2Net.ReportEssReport2Net
        Dim FrmSelect9 As New Form11New
        Dim FrmSelect9a As New Form11New
        If NewWinFlag > 0 Then
            FrmSelect9 = FrmSelect9a


            pms.retval2 = ResultSetEss2.SaleReportDistrictProduct_Main_Fast(FrmSelect9, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)


            Temp = pms.retval2.Item("2")
            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)


                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j

            FrmSelect9a.MSHFlexGrid1.Focus()
        Else


            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = ResultSetEss2.SaleReportDistrictProduct_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Temp = pms.retval2.Item("2")

            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)

                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' Header parsing and date write-back match the inventory dump routine, so the report must
        ' place the same "|PMS|" header at row pms.DispStack.
        pms.DispStack = CShort(pms.retval2.Item("1"))
        Dim Dispcount1 As Integer = CInt(pms.retval2.Item("1"))
        Dim FldArr() As String = Split(pms.DispRecord(Dispcount1, 0), "|PMS|")

        pmscdt1 = pms.DispRecord(Dispcount1, FldArr(1))
        pmscdt2 = pms.DispRecord(Dispcount1, FldArr(1) + 1)

        pms.cdt1 = pmscdt1
        pms.cdt2 = pmscdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmSelect9, Me), 0)
    End Sub

    ''' <summary>
    ''' Public hierarchy report; the flow is the same as the other handlers, using
    ''' PartyHierarchy_Main from the second report library.
    ''' </summary>
    Public Sub mnurptlisthierarchy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlisthierarchy.Click

        On Error Resume Next
        Dim j, i As Object
        Dim Temp As Object
        Dim pmscdt1, pmscdt2 As Date
        pmscdt1 = pms.cdt1
        pmscdt2 = pms.cdt2

        Dim ResultSetEss9 As New PmsEssReport2Net.ReportEssReport2Net
        Dim FrmSelect9 As New Form11New
        Dim FrmSelect9a As New Form11New
        If NewWinFlag > 0 Then
            FrmSelect9 = FrmSelect9a


            ' The final three arguments are passed as two empty strings and zero, the same as the
            ' other handlers.
            pms.retval2 = ResultSetEss9.PartyHierarchy_Main(FrmSelect9, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)


            Temp = pms.retval2.Item("2")
            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)


                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j

            FrmSelect9a.MSHFlexGrid1.Focus()
        Else


            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = ResultSetEss9.PartyHierarchy_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Temp = pms.retval2.Item("2")

            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)

                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = CShort(pms.retval2.Item("1"))
        Dim Dispcount1 As Integer = CInt(pms.retval2.Item("1"))
        Dim FldArr() As String = Split(pms.DispRecord(Dispcount1, 0), "|PMS|")

        pmscdt1 = pms.DispRecord(Dispcount1, FldArr(1))
        pmscdt2 = pms.DispRecord(Dispcount1, FldArr(1) + 1)

        pms.cdt1 = pmscdt1
        pms.cdt2 = pmscdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmSelect9, Me), 0)
    End Sub
    ''' <summary>
    ''' Opening-balance report from the first report library; it passes the copied dates in both
    ''' branches.
    ''' </summary>
    Sub mnurptlistofopeningaccount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlistofopeningaccount.Click


        On Error Resume Next

        Dim j, i As Object
        Dim Temp As Object
        Dim pmscdt1, pmscdt2 As Date
        pmscdt1 = pms.cdt1
        pmscdt2 = pms.cdt2

        Dim ResultSetEss9 As New PmsEssReportNet.ReportEssNet
        Dim FrmSelect9 As New Form11New
        Dim FrmSelect9a As New Form11New
        If NewWinFlag > 0 Then
            FrmSelect9 = FrmSelect9a


            pms.retval2 = ResultSetEss9.SK_OpeningReport_Main(FrmSelect9, pms.ADOStrcnn, pms.UseReportDateUniv, pmscdt1, pmscdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' The copy runs over the returned array's bounds, so a result smaller than
            ' pms.DispRecord overwrites only its own cells.
            Temp = pms.retval2.Item("2")
            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)


                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j

            FrmSelect9a.MSHFlexGrid1.Focus()
        Else


            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = ResultSetEss9.SK_OpeningReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pmscdt1, pmscdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Temp = pms.retval2.Item("2")

            For j = LBound(Temp, 1) To UBound(Temp, 1)
                For i = LBound(Temp, 2) To UBound(Temp, 2)

                    pms.DispRecord(j, i) = Temp(j, i)
                Next i
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' If the report returned no key "1", CShort fails and Resume Next leaves pms.DispStack
        ' unchanged, so the header lookup uses the old level.
        pms.DispStack = CShort(pms.retval2.Item("1"))
        Dim Dispcount1 As Integer = CInt(pms.retval2.Item("1"))
        Dim FldArr() As String = Split(pms.DispRecord(Dispcount1, 0), "|PMS|")

        pmscdt1 = pms.DispRecord(Dispcount1, FldArr(1))
        pmscdt2 = pms.DispRecord(Dispcount1, FldArr(1) + 1)

        pms.cdt1 = pmscdt1
        pms.cdt2 = pmscdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmSelect9, Me), 0)

    End Sub


    ''' <summary>
    ''' Has no Handles clause and no event parameters, so it runs only when called directly; it
    ''' prepares Combo1 for choosing an account group.
    ''' </summary>
    Private Sub mnurptlistofopeningaccountgroup_Click()


        On Error Resume Next

        ' pms.Menu_Renamed records which menu action is pending, so that later code can act on the
        ' selection.
        pms.Menu_Renamed = 1176

        Combo1.Visible = True
        ' The recordset is rewound only when it has rows; when it is empty, EOF is already true
        ' and the loop below adds nothing.
        If pms.Mytable20.RecordCount > 0 Then
            pms.Mytable20.MoveFirst()
        End If
        Combo1.Items.Clear()
        While pms.Mytable20.EOF = False
            ' Str puts a leading space before positive numbers; the trims remove it and Val turns
            ' it back into a number, so an entry reads as the group name, four spaces, then the
            ' account number.
            Combo1.Items.Add(pms.Mytable20.Fields("groupname").Value & "    " & Val(LTrim(RTrim(Str(pms.Mytable20.Fields("groupaccno").Value)))))
            pms.Mytable20.MoveNext()
        End While

        ' Focus moves to the combo so that the user can pick a group right away.
        Combo1.Focus()

    End Sub

End Class
