' Menu handlers on Form11 that start account ledger reports: a ledger for one party picked from a
' party list, a group ledger detail and a monthly group ledger (each in an old or new style), and
' a monthly account ledger. They share module-level state: the report range cdt1/cdt2, the display
' stack DispStack with its DispRecord rows, and NewWinFlag, which sends output either to this form
' or to a new Form11New. After a group report runs, its handler reads the stack depth and records
' back from retval2 and resets the range from the top stack record. Every handler uses On Error
' Resume Next, so a failing step is skipped and execution carries on.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Sub mnuaccountaccountindividual_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountindividual.Click
        On Error Resume Next

        Dim i As Object
        Dim pcode As Object
        Dim pcode1 As Object
        Dim cdtfrom As Object
        Dim cdtto As Object

        Dim sheading As String = String.Empty
        Dim sptype As String = String.Empty
        Dim sftype As String = String.Empty
        Dim sflds As String = String.Empty


        ' The picker query, its column captions, type flags and column widths line up one-to-one
        ' across these four strings, six entries each.
        sheading = "Select pname,pcode,city,address1,address2,prefby from party order by pname"
        sftype = "Party,Code,city,address1,address2,prefby"
        sptype = "1,1,1,1,1,1"
        sflds = "4000,800,1000,2500,2500,1000"

        ' Opens the party picker titled "Select The Range" over G_Con; the selection is read
        ' afterwards from Sk_FrmCusparty's grid and checkbox.
        Call Sk_ModCusparty.Sk_LoadCusparty(sheading, 0, sftype, sflds, sptype, 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")


        ' The scan below starts at row 1, so a grid with one row has no parties to choose from.
        If Sk_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        Else
            ' The ledger runs only when cbCheckReject is checked; unchecked, the handler ends
            ' without doing anything.
            Select Case Sk_FrmCusparty.cbCheckReject.Checked
                Case False
                Case True
                    ' The first row whose column 1 holds 1 counts as the selection, and its column
                    ' 3 supplies the party code; any later marked rows are ignored.
                    For i = 1 To Sk_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                            pcode = Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                            Exit For
                        End If
                    Next i
                    ' If no row is marked, pcode is never assigned, and under late binding an
                    ' unassigned Object compares equal to "", so this check stops the handler.
                    If pcode = "" Then
                        MsgBox("No Party Selection, Exiting!!")
                        Exit Sub
                    End If
                    pcode1 = pcode


                    ' Positions Mytable3 on the party with this code through the party1 index;
                    ' NoMatch is False only when such a record exists.
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", pcode1)

                    If Not Mytable3.NoMatch Then
                        ' With the universal report date off, the range dialog always appears;
                        ' with it on, the dialog appears only when either stored date is not a
                        ' date or equals midnight. A dialog result of 5 cancels.
                        If pms.UseReportDateUniv = False Then
                            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                                Exit Sub
                            End If
                        Else
                            If IsDate(cdt1) = False Or cdt1 = CDate("12:00:00 AM") Or IsDate(cdt2) = False Or cdt2 = CDate("12:00:00 AM") Then
                                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                                    Exit Sub
                                End If
                            End If
                        End If
                        cdtfrom = Format(pms.cdt1, "MM/dd/yyyy")
                        cdtto = Format(pms.cdt2, "MM/dd/yyyy")
                        ' The range must fall inside the yearfrom..yearto window of Mytable1000's
                        ' current record; otherwise the handler exits without a message.
                        If cdt1 < Mytable1000.Fields!yearfrom.Value Or cdt2 > Mytable1000.Fields!yearto.Value Then
                            Exit Sub
                        End If
                        ' Pushes a stack entry: column 0 the title, 1 this form, 2 and 3 the dates
                        ' as text, 4 the party code through Str, which puts a leading space before
                        ' a non-negative number.
                        DispStack = DispStack + 1
                        Dim sh As Object = Me
                        DispRecord(DispStack, 0) = "Ledger "
                        DispRecord(DispStack, 1) = sh
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = Str(Mytable3.Fields!pcode.Value)
                        Call Ledger(sh, cdt1, cdt2, CLng(Mytable3.Fields!pcode.Value), 0)
                        MSHFlexGrid1.Focus()
                    End If

                    ' Runs whenever a party code was found, even when the Seek found no matching
                    ' party.
                    Call JK_SettingDisplayBoard(Me, 0)
            End Select
        End If

    End Sub
    Sub mnuaccountaccountledgerdetatil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountledgerdetatil.Click
        On Error Resume Next
        Dim retval As Integer
        Dim retval11 As Integer
        Dim retval12 As Integer
        Dim Sale_TaxAc_exist, Tout_TaxAc_exist, Credit_TaxAc_exist As Boolean
        Dim flg_RLT As Integer
        Dim i, j As Object
        Dim cdt1_old, cdt2_old As Date
        Dim DispRecordnew As Object
        Dim rdt1() As String
        Dim u1 As Integer


        flg_RLT = 0
        retval11 = 0
        retval12 = 0
        ' The result variables are paired with other tables' names, but only their combination
        ' matters: retval is set to 1 only when all three tax tables are missing.
        Sale_TaxAc_exist = MR_PMSCheckTable("Sale_TaxAc", ADOStrcnn, True)
        If Sale_TaxAc_exist = False Then retval11 = 1

        Credit_TaxAc_exist = MR_PMSCheckTable("Tout_TaxAc", ADOStrcnn, True)
        If Credit_TaxAc_exist = False Then retval12 = 1

        Tout_TaxAc_exist = MR_PMSCheckTable("Credit_TaxAc", ADOStrcnn, True)
        If Tout_TaxAc_exist = False Then flg_RLT = 1

        If retval11 = 1 And retval12 = 1 And flg_RLT = 1 Then
            retval = 1
        End If
        ' The style popup appears only when at least one tax table exists and AllowNew_TaxAc is
        ' set; a return of 2 selects the new PmsEssac4 report, and any other value the old one.
        If retval <> 1 And AllowNew_TaxAc = True Then
            retval = PmsUtl.AS_LoadPopUp_081011((PmsUtl.AS_enmPopUpOption.OptionNew), "PMS REPORT", "Group Ledger Detail Report Style", "&Old Group Ledger Detail ", "&New Group Ledger Detail ", True, True, 1, True, 0)
        Else
            retval = 1
        End If
        ' The report gets copies of the range; cdt1/cdt2 are set again from the stack record at
        ' the end.
        cdt1_old = cdt1
        cdt2_old = cdt2

        Dim forNew As New PmsEssacNet.PmsEssac4
        Dim sh As New Form11New
        Dim sh1New As New Form11New


        ' A positive NewWinFlag sends the report to a fresh Form11New; otherwise this form is
        ' cleared and its combos hidden before it is reused.
        If NewWinFlag > 0 Then

            sh = sh1New
            If retval = 2 Then
                retval2 = forNew.GroupLedger_main(sh, ADOStrcnn, UseReportDateUniv, cdt1_old, cdt2_old, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                Call GroupLedger_main(sh, ADOStrcnn, UseReportDateUniv, cdt1_old, cdt2_old, DispStack, DispRecord, LoginOperator, "", "")
            End If


            ' Entry "2" of retval2 is a two-dimensional array copied cell by cell into DispRecord
            ' within the array's own bounds, so DispRecord cells outside those bounds keep their
            ' earlier contents.
            DispRecordnew = retval2("2")
            For i = LBound(DispRecordnew, 1) To UBound(DispRecordnew, 1)
                For j = LBound(DispRecordnew, 2) To UBound(DispRecordnew, 2)
                    DispRecord(i, j) = DispRecordnew(i, j)

                Next
            Next

            sh1New.MSHFlexGrid1.Focus()

        Else

            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            If retval = 2 Then
                retval2 = forNew.GroupLedger_main(Me, ADOStrcnn, UseReportDateUniv, cdt1_old, cdt2_old, DispStack, DispRecord, LoginOperator, "", "", 0)


            Else
                Call GroupLedger_main(Me, ADOStrcnn, UseReportDateUniv, cdt1_old, cdt2_old, DispStack, DispRecord, LoginOperator, "", "")
            End If

            DispRecordnew = retval2("2")
            For i = LBound(DispRecordnew, 1) To UBound(DispRecordnew, 1)
                For j = LBound(DispRecordnew, 2) To UBound(DispRecordnew, 2)
                    DispRecord(i, j) = DispRecordnew(i, j)

                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Entry "1" of retval2 is the new stack depth, which also selects the top record used
        ' below.
        DispStack = retval2("1")

        u1 = retval2("1")

        ' Column 0 of the top record holds text whose second "|PMS|" piece names the column that
        ' stores the from date; the to date sits in the next column. For "Ledger|PMS|2", the dates
        ' come from columns 2 and 3, because "2" + 1 evaluates numerically to 3.
        rdt1 = Split(DispRecord(u1, 0), "|PMS|")

        cdt1_old = DispRecord(u1, rdt1(1))
        cdt2_old = DispRecord(u1, rdt1(1) + 1)

        cdt1 = cdt1_old
        cdt2 = cdt2_old
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Follows the same selection and stack steps as the ledger detail handler, using the monthly
    ''' group ledger routines instead.
    ''' </summary>
    Sub mnuaccountaccountmonthlygroupled_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountmonthlygroupled.Click
        On Error Resume Next

        Dim retval As Integer
        Dim retval11 As Integer
        Dim retval12 As Integer
        Dim Sale_TaxAc_exist, Tout_TaxAc_exist, Credit_TaxAc_exist As Boolean
        Dim flg_RLT As Integer
        Dim i, j As Object
        Dim cdt1_old, cdt2_old As Date
        Dim DispRecordnew As Object
        Dim rdt1() As String
        Dim u1 As Integer


        flg_RLT = 0
        retval11 = 0
        retval12 = 0
        Sale_TaxAc_exist = MR_PMSCheckTable("Sale_TaxAc", ADOStrcnn, True)
        If Sale_TaxAc_exist = False Then retval11 = 1

        Credit_TaxAc_exist = MR_PMSCheckTable("Tout_TaxAc", ADOStrcnn, True)
        If Credit_TaxAc_exist = False Then retval12 = 1

        Tout_TaxAc_exist = MR_PMSCheckTable("Credit_TaxAc", ADOStrcnn, True)
        If Tout_TaxAc_exist = False Then flg_RLT = 1

        If retval11 = 1 And retval12 = 1 And flg_RLT = 1 Then
            retval = 1
        End If
        If retval <> 1 And AllowNew_TaxAc = True Then
            retval = PmsUtl.AS_LoadPopUp_081011((PmsUtl.AS_enmPopUpOption.OptionNew), "PMS REPORT", "Group Account Ledger Report Style", "&Old Group Account Ledger", "&New Group Account Ledger", True, True, 1, True, 0)
        Else
            retval = 1
        End If
        cdt1_old = cdt1
        cdt2_old = cdt2

        Dim forNew As New PmsEssacNet.PmsEssac4
        Dim sh As New Form11New
        Dim sh1New As New Form11New


        If NewWinFlag > 0 Then

            sh = sh1New
            If retval = 2 Then
                ' Unlike the detail handler, this one passes the global cdt1/cdt2 themselves,
                ' along with D_Pwd and WArea.
                retval2 = forNew.SK_GroupLedger_NOV2009_Main(sh, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_Pwd, WArea, 0)


            Else
                ' The old style always renders into this form, even in new-window mode.
                Call SK_GroupLedger_NOV2009(Me)

            End If


            DispRecordnew = retval2("2")
            For i = LBound(DispRecordnew, 1) To UBound(DispRecordnew, 1)
                For j = LBound(DispRecordnew, 2) To UBound(DispRecordnew, 2)
                    DispRecord(i, j) = DispRecordnew(i, j)

                Next
            Next

            sh1New.MSHFlexGrid1.Focus()

        Else

            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            If retval = 2 Then
                retval2 = forNew.SK_GroupLedger_NOV2009_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_Pwd, WArea, 0)


            Else
                Call SK_GroupLedger_NOV2009(Me)

            End If

            DispRecordnew = retval2("2")
            For i = LBound(DispRecordnew, 1) To UBound(DispRecordnew, 1)
                For j = LBound(DispRecordnew, 2) To UBound(DispRecordnew, 2)
                    DispRecord(i, j) = DispRecordnew(i, j)

                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")

        u1 = retval2("1")

        rdt1 = Split(DispRecord(u1, 0), "|PMS|")

        cdt1_old = DispRecord(u1, rdt1(1))
        cdt2_old = DispRecord(u1, rdt1(1) + 1)

        cdt1 = cdt1_old
        cdt2 = cdt2_old
        ' The display board is refreshed on the window that received the report.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, sh, Me), 0)

    End Sub

    ''' <summary>
    ''' Clears this form and runs the monthly account ledger in place, with no style choice and no
    ''' stack read-back.
    ''' </summary>
    Sub mnuaccountaccountmonthlyLedger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountmonthlyLedger.Click
        On Error Resume Next

        Dim cdt1_old, cdt2_old As Date


        cdt1_old = cdt1
        cdt2_old = cdt2
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False

        Call SK_AccountLedger_NOV2009(Me)

        ' Putting the saved range back discards any range the report left in cdt1/cdt2, so the
        ' next report starts from the range that was in effect before.
        cdt1 = cdt1_old
        cdt2 = cdt2_old
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
