' Handles focus, keyboard and validation events for the text boxes of a money-entry form whose
' records sit in the DAO table money, reached through pms.Db. Command1's caption picks the mode,
' "&Accept" or "&Modify", and the prodid field of pms.Mytable1000 picks the numbering scheme: 2
' numbers entries across the whole table, 3 numbers them per date. Leaving the date box Text2 in
' Accept mode fills Text10 with the next free number, and Text10's own validation rejects a number
' already stored for that scope. In Modify mode Text10 looks up the stored row for date and number
' and copies its mno into Text1. Every handler starts with On Error Resume Next, so a failed query
' or conversion goes on to the next statement instead of raising.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao
Partial Friend Class Form8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to these boxes; Text12 and Text20
    ''' are masked boxes, so their Leave handlers clear the selection rather than only resetting
    ''' colour.
    ''' </summary>
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' Checks the number in Text10; the local Cancel starts from eventArgs.Cancel and is written
    ''' back only at EventExitSub, so each early exit jumps there rather than returning.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim Adodc As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim s As String = String.Empty
        Dim date1 As Date
        ' Blank text is let through without cancelling, while non-blank text that is not numeric
        ' cancels; for example "" passes and "12a" keeps focus in Text10.
        If Not IsNumeric(Text10.Text) Then
            If Text10.Text.Trim.Length > 0 Then
                Cancel = True

            End If
            GoTo EventExitSub
        End If
        If Val(Text10.Text) < 0 Then
            Cancel = True
            GoTo EventExitSub
        End If
        ' The comparison includes the ampersand mnemonic in the caption, so renaming Command1's
        ' caption silently disables both branches.
        If Command1.Text = "&Accept" Then
            ' With prodid 2 a number may appear only once in the whole money table, whatever its
            ' date.
            If pms.Mytable1000.Fields("prodid").Value = 2 Then
                ' s is a String, so Val("007") stores "7" and the query below tests numberd=7;
                ' under Option Strict Off "s > 0" converts s back to a number, and zero skips the
                ' duplicate check.
                s = Val(Text10.Text)
                If s > 0 Then
                    Dim sql As String = String.Empty
                    sql = "select money.* from money where numberd=" & s.ToString.Trim
                    Adodc = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                    sql = Nothing
                    ' Only the existence of a matching row matters here, so a RecordCount above
                    ' zero is enough without moving to the last record first.
                    If Adodc.RecordCount > 0 Then
                        MsgBox("Duplicate Entry Not Allowed")
                        Cancel = True
                        GoTo EventExitSub
                    End If
                End If
            ElseIf pms.Mytable1000.Fields("prodid").Value = 3 Then
                s = Val(Text10.Text)
                If s > 0 Then
                    ' Parsing Text2, formatting it as dd/MM/yyyy and parsing again leaves a Date
                    ' with no time part.
                    date1 = CDate(Format(CDate(Text2.Text), "dd/MM/yyyy"))
                    Dim sql As String = String.Empty
                    ' Mid takes characters 4-5, 1-2 and 7-10 of date1.ToString, which, when that
                    ' string reads dd/MM/yyyy, rebuilds the value as a month-day-year #...#
                    ' literal for the Jet query; a culture that prints dates in another layout
                    ' would produce a different literal.
                    sql = "select money.* from money where ((mdate=#" & Mid(date1.ToString, 4, 2) & "-" & Mid(date1.ToString, 1, 2) & "-" & Mid(date1.ToString, 7, 4) & "#) and (" & "numberd=" & s.ToString.Trim & "))"
                    Adodc = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                    sql = Nothing
                    If Adodc.RecordCount > 0 Then
                        MsgBox("Duplicate Entry Not Allowed")
                        Cancel = True
                        GoTo EventExitSub
                    End If
                End If

            End If
        ElseIf Command1.Text = "&Modify" Then
            ' The lookup runs only while Text1 is hidden; once Text2's Shift+F2 handler has shown
            ' Text1, this branch is skipped.
            If Text1.Visible = False Then
                s = Val(Text10.Text)
                If s > 0 Then
                    date1 = CDate(Format(CDate(Text2.Text), "dd/MM/yyyy"))
                    Dim sql As String = String.Empty
                    sql = "select money.* from money where ((mdate=#" & Mid(date1.ToString, 4, 2) & "-" & Mid(date1.ToString, 1, 2) & "-" & Mid(date1.ToString, 7, 4) & "#) and (" & "numberd=" & s.ToString.Trim & "))"
                    Adodc = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                    ' On a match the first matching row's mno is copied into Text1; with no match
                    ' the user is told, P_ModMoney.MoneyClear resets the form together with
                    ' frmAdvPaymentMoney, and Cancel keeps focus in Text10.
                    If Adodc.RecordCount > 0 Then
                        Adodc.MoveFirst()
                        Text1.Clear()
                        Dim t As String = String.Empty
                        t = Adodc.Fields("mno").Value
                        Text1.Text = t
                    Else
                        MsgBox("Receipt No. Not Found")
                        P_ModMoney.MoneyClear(Me, frmAdvPaymentMoney)
                        Cancel = True
                        GoTo EventExitSub
                    End If
                End If
            End If
        End If
' Single exit for every path: hands Cancel back to the event; the local resets that follow have no
' effect outside this method.
EventExitSub:
        eventArgs.Cancel = Cancel
        Cancel = False
        Adodc = Nothing
        s = Nothing
        date1 = Nothing
    End Sub

    ''' <summary>
    ''' Like most boxes here, Text11 selects its text and turns Lime on Enter and goes back to White
    ''' on Leave, so the focused box stands out.
    ''' </summary>
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next

        Text11.SelectAll()

        Text11.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
        ' KeyCode 69 is Keys.E and 123 is Keys.F12, so Ctrl+E or F12 without Shift records Text11
        ' in C_ctrl and then calls K_MOPDETAIL_MULTI_YEAR with the typed text and MSHFlexGrid2.
        If (eventArgs.Control AndAlso eventArgs.KeyCode = 69) Or (Not eventArgs.Shift AndAlso eventArgs.KeyCode = 123) Then
            C_ctrl = Text11
            Sk_ModGlobalForDAO.K_MOPDETAIL_MULTI_YEAR(Text11.Text, MSHFlexGrid2)
        End If
    End Sub

    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        ' Each character passes through KeyValidateSpecialChar and then KeyF; if what comes out is
        ' a lowercase letter (codes 97-122) it is uppercased, so 'b' (98) becomes 'B'.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
    End Sub

    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next

        Text11.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next

        Text12.SelectAll()

        Text12.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        ' Up arrow sends Shift+Tab, moving focus back to the previous control in tab order.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next

        Text12.SelectionLength = 0
        Text12.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Runs Sk_MaskDateConversion first; text that is still not a date returns focus to Text12
    ''' unless IsMaskDateBlank reports an empty mask, and a real date goes through pms.DateCheck and
    ''' is then rewritten by pms.DateFormat.
    ''' </summary>
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        Dim Adr As Boolean
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim b As Boolean
        Text12.Text = PmsUtl.Sk_MaskDateConversion(Text12.Text)
        If IsDate(Text12.Text) = False Then
            b = DateFormatDll.Module1.IsMaskDateBlank(Text12)
            If b = False Then
                eventArgs.Cancel = True
                Text12.Focus()
            End If
            GoTo EventExitSub
        End If
        Adr = pms.DateCheck(Text12)
        If Adr = 1 Then
            eventArgs.Cancel = True
        End If
        Text12.Text = pms.DateFormat(Text12)

EventExitSub:
        eventArgs.Cancel = Cancel
        Cancel = False
        b = False
    End Sub

    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
        ' 113 is F2, 45 is Insert and 68 is D: F2 without Shift, Ctrl+F2, Alt+F2, Insert without
        ' Shift or Ctrl+D each pass the key and Text13 to GetNMaster.
        If (Not eventArgs.Shift AndAlso eventArgs.KeyCode = 113) Or (eventArgs.Control AndAlso eventArgs.KeyCode = 113) Or (eventArgs.Alt AndAlso eventArgs.KeyCode = 113) Or (Not eventArgs.Shift AndAlso eventArgs.KeyCode = 45) Or (eventArgs.Control And eventArgs.KeyCode = 68) Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text13)
        End If
        ' Shift+F2 fetches narration for the mopbank column of money, passing the selected length;
        ' Ctrl+Shift+F2 also meets the Ctrl+F2 test above, so both calls run for that key.
        If eventArgs.KeyCode = 113 And eventArgs.Shift Then
            SK_GetNarration_PMS("[money]", "[mopbank]", Text13, Text13.SelectedText.Length, 0)
        End If
    End Sub

    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then

            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
    End Sub

    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next

        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
        ' Same key map as Text13: F2, Ctrl+F2, Alt+F2, Insert or Ctrl+D go to GetNMaster for
        ' Text14.
        If (eventArgs.KeyCode = 113 AndAlso Not eventArgs.Shift) Or (eventArgs.KeyCode = 113 And eventArgs.Control) Or (eventArgs.KeyCode = 113 And eventArgs.Alt) Or (eventArgs.KeyCode = 45 And Not eventArgs.Shift) Or (eventArgs.KeyCode = 68 And eventArgs.Control) Then

            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text14)
        End If
        ' Shift+F2 looks up narration for the moppay column, and Ctrl+Shift+F2 triggers GetNMaster
        ' as well.
        If eventArgs.KeyCode = 113 And eventArgs.Shift Then
            SK_GetNarration_PMS("[money]", "[moppay]", Text14, Text14.SelectedText.Length, 0)
        End If
    End Sub

    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then

            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
    End Sub

    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.SelectAll()
        ' An empty box is prefilled from moneyremarks of pms.Mytable327's current row; a DBNull
        ' value becomes "" and leaves the box empty.
        If Text15.Text.Trim.Length = 0 Then

            Dim ss As String = String.Empty
            ss = IIf(IsDBNull(pms.Mytable327.Fields("moneyremarks").Value), "", pms.Mytable327.Fields("moneyremarks").Value.ToString.Trim)
            If ss <> "" Then
                Text15.Text = ss
            End If
        End If
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode

        DateFormatDll.Module1.Keyb(eventArgs)
        ' KeyCode is copied before Keyb runs, and the same F2, Ctrl+F2, Alt+F2, Insert and Ctrl+D
        ' keys as the other boxes reach GetNMaster for Text15.
        If (KeyCode = 113 AndAlso Not eventArgs.Shift) Or (KeyCode = 113 And eventArgs.Control) Or (KeyCode = 113 And eventArgs.Alt) Or (KeyCode = 45 And Not eventArgs.Shift) Or (KeyCode = 68 And eventArgs.Control) Then
            GetNMaster(KeyCode, eventArgs, Me, Text15)
        End If
        If KeyCode = 113 And eventArgs.Shift Then
            ' Shift+F2 fetches text for the narration column of money.
            SK_GetNarration_PMS("[money]", "[narration]", Text15, Len(Text15.SelectedText), 0)
        End If
        KeyCode = 0
    End Sub

    ''' <summary>
    ''' Unlike Text11, Text13 and Text14, this box skips KeyValidateSpecialChar and KeyF and only
    ''' applies its own Enter and case rules.
    ''' </summary>
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter (13) sends Tab, so pressing Enter moves on to the next control.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If

        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' Only a character whose code is 0 is marked Handled and dropped.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        ' The date box uses TextSelect from DateFormatDll instead of SelectAll before turning
        ' Lime.
        DateFormatDll.Module1.TextSelect(Text2)
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim Adodc As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Adodc1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim a2 As Date
        Dim date1 As Date
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Shift+F2 in Modify mode reveals Text1; a value of 3 or more in the user field of
        ' pms.Mytable100 allows this for any date, as long as money holds at least one row.
        If eventArgs.Shift AndAlso KeyCode = 113 Then
            If Command1.Text = "&Modify" Then
                If pms.Mytable100.Fields("user").Value >= 3 Then
                    If eventArgs.Shift And KeyCode = 113 Then

                        Dim sql As String = String.Empty

                        sql = "select money.* from money"
                        Adodc1 = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                        sql = Nothing
                        If Adodc1.RecordCount > 0 Then
                            Adodc1.MoveFirst()
                            Text1.Visible = True
                            Text1.Clear()
                            Do While Not Adodc1.EOF
                                Adodc1.MoveNext()
                            Loop
                            Text1.Focus()
                        End If

                    End If
                Else

                    ' Other users may only reach Text1 when Text2's date equals the latest mdate
                    ' in money.
                    date1 = CDate(Text2.Text)
                    Dim sql As String = String.Empty

                    sql = "select max(mdate) as dd3 from money"
                    Adodc = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)


                    If Adodc.Fields("dd3").Value = date1 Then
                        ' The literal is built with the same Mid positions as in
                        ' Text10_Validating; when rows exist for that date Text1 is shown, cleared
                        ' and focused.
                        sql = "select money.* from money where (mdate =#" & Mid(date1.ToString, 4, 2) & "-" & Mid(date1.ToString, 1, 2) & "-" & Mid(date1.ToString, 7, 4) & "#)"
                        Adodc1 = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                        If Adodc1.RecordCount > 0 Then
                            Adodc1.MoveFirst()
                            Text1.Visible = True
                            Text1.Clear()
                            Do While Not Adodc1.EOF
                                Adodc1.MoveNext()
                            Loop
                            Text1.Focus()
                        End If
                    Else
                        ' When the date is not the latest one, Text1 is still made visible but is
                        ' neither cleared nor focused.
                        Text1.Visible = True
                    End If
                End If
            End If
        End If

        ' KeyCode 34 is Page Down, which jumps focus to Combo1.
        If KeyCode = 34 Then
            Combo1.Focus()
        End If
        Adodc = Nothing
        Adodc1 = Nothing
        KeyCode = 0
        a2 = Nothing
        date1 = Nothing
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

        ' Enter hands Text2 to Sk_Fulldate before focus moves to Combo1.
        If Asc(eventArgs.KeyChar) = 13 Then
            SK_G_Mod_Globalfunction.Sk_Fulldate(Text2)
            Combo1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Normalizes and checks the date, then in Accept mode proposes the next number in Text10,
    ''' which Text10_Validating later tests for duplicates against this same date.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim Adodc As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ret As Integer
        Dim b As Boolean
        Dim date1 As Date
        Text2.Text = PmsUtl.Sk_MaskDateConversion(Text2.Text)
        If IsDate(Text2.Text) = False Then
            b = DateFormatDll.Module1.IsMaskDateBlank(Text2)
            If b = False Then
                Cancel = True
                Text2.Focus()
            End If
            GoTo EventExitSub
        End If
        ret = pms.DateCheck(Text2)
        ' A DateCheck result of 1 sets Cancel, but the method still goes on to reformat the date
        ' and propose a number.
        If ret = 1 Then
            Cancel = True
        End If

        Text2.Text = pms.DateFormat(Text2)
        If Command1.Text = "&Accept" Then

            Dim sss As String = String.Empty

            Dim ss As Integer
            ' prodid 2 takes max(numberd) over the whole table plus one: a maximum of 41 gives
            ' "42", and an empty table (a Null maximum) gives "1".
            If pms.Mytable1000.Fields("prodid").Value = 2 Then

                sss = "select max(numberd) as pw from money"
                Adodc = pms.Db.OpenRecordset(sss, RecordsetTypeEnum.dbOpenDynaset)
                sss = Nothing
                ss = 0
                ss = IIf(IsDBNull(Adodc.Fields("pw").Value), 0, Adodc.Fields("pw").Value)
                If ss > 0 Then
                    Text10.Text = (ss + 1).ToString
                Else
                    Text10.Text = "1"
                End If

            ElseIf pms.Mytable1000.Fields("prodid").Value = 3 Then
                ' prodid 3 hides Text1, shows Text10 and keeps focus on Text2 before numbering
                ' within the typed date only.
                Text1.Visible = False
                Text10.Visible = True
                Text2.Focus()

                date1 = CDate(Format(CDate(Text2.Text), "dd/MM/yyyy"))

                ' Same month-day-year literal as the duplicate check, so the proposed number and
                ' that check look at the same rows.
                sss = "select max(numberd) as pw from money where mdate=#" & Mid(date1.ToString, 4, 2) & "-" & Mid(date1.ToString, 1, 2) & "-" & Mid(date1.ToString, 7, 4) & "#"
                Adodc = pms.Db.OpenRecordset(sss, RecordsetTypeEnum.dbOpenDynaset)
                sss = Nothing
                ss = 0
                ss = IIf(IsDBNull(Adodc.Fields("pw").Value), 0, Adodc.Fields("pw").Value)
                If ss > 0 Then
                    Text10.Text = (ss + 1).ToString
                Else
                    Text10.Text = "1"
                End If
            End If
        End If

EventExitSub:
        eventArgs.Cancel = Cancel
        Cancel = False
        Adodc = Nothing
        ret = 0
        b = False
        date1 = Nothing
    End Sub

    ''' <summary>
    ''' Text20 selects its text on Enter but, unlike the other boxes, is never recoloured.
    ''' </summary>
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text20)
        Text20.SelectAll()
    End Sub

    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        ' Up arrow moves focus backwards with Shift+Tab, as in Text12.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        ' Typed characters go through KeyValidateSpecialChar and KeyF but are not uppercased.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        ' Clearing the selection on Leave means that returning to the box does not start with its
        ' old text already selected.
        Text20.SelectionLength = 0
    End Sub
End Class
