' Handles keyboard entry and validation for the voucher form: the dates in Text2 and Text20, the
' party name in Text3, and the debit and credit amounts in Text4 and Text5. Enter moves focus
' forward and Up moves it back using SendKeys. Whether Combo3 reads Dr or Cr decides which amount
' box is enabled and which party list is used to check the name. On entering or typing a party
' name, the party's balance is written into Label23. A valid date in accept mode also sets the
' next voucher number in Text10. Command4 is enabled only when exactly one amount is above zero.
Option Strict Off
Option Explicit On

Imports DateFormatDll.Module1
Partial Friend Class Form7JK
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to Text3 just before the ledger for the matched party is drawn on MSHFlexGrid2 by F12 or
    ''' Ctrl+E.
    ''' </summary>
    Private C_ctrl As System.Windows.Forms.Control
    ''' <summary>
    ''' Made visible by F12 or Ctrl+E on Text3, just before AgeOutPartyForVoucher fills it.
    ''' </summary>
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command4 As System.Windows.Forms.Button
    ''' <summary>
    ''' Shows the party balance as a positive amount followed by " Dr." or " Cr.". Its Visible flag
    ''' also decides whether the balance is worked out at all.
    ''' </summary>
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Text20 As System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' Cancels leaving the box when the text is not a date and IsMaskDateBlank reports the mask is
    ''' not blank, so a blank mask can be left empty. A valid date is checked by DateCheck, where 1
    ''' cancels, and is then reformatted. Because of On Error Resume Next, a failing step is skipped
    ''' rather than stopping the handler.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim x As Integer
        Dim fur As Object
        Dim strxx As Date


        Text2.Text = Sk_MaskDateConversion(Text2.Text)
        If Not IsDate(Text2.Text) Then
            fur = IsMaskDateBlank(Me.Text2)
            If fur = False Then
                eventArgs.Cancel = True
                Text2.Focus()
            End If
        Else
            x = DateCheck(Text2)
            If x = 1 Then eventArgs.Cancel = True
            Text2.Text = DateFormat(Text2)
            ' Voucher numbering runs only while Command1 shows the Accept caption. The prodid
            ' value on Mytable1000 picks the rule: 2 numbers across every voucher, and 3 numbers
            ' within the chosen date.
            If Command1.Text = "&Accept" Then
                If Mytable1000.Fields("prodid").Value = 2 Then
                    mytemp = Db.OpenRecordset("select max(numberd) as pw from voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' Next number is the largest numberd plus one, so a maximum of 41 gives 42.
                    ' When the maximum is not above zero, numbering starts again at 1.
                    If mytemp.Fields("pw").Value > 0 Then
                        Text10.Text = mytemp.Fields("pw").Value + 1
                    Else
                        Text10.Text = "1"
                    End If
                ElseIf Mytable1000.Fields("prodid").Value = 3 Then
                    Text1.Visible = False : Text10.Visible = True
                    Text2.Focus()
                    strxx = Format(CDate(Text2.Text), "dd/MM/yyyy")
                    ' Builds a # date literal from the date text by taking characters 4-5, then
                    ' 1-2, then 7-10. Text that reads dd/MM/yyyy therefore becomes MM-dd-yyyy, so
                    ' only vouchers on that day count towards the maximum.
                    mytemp = Db.OpenRecordset("select max(numberd) as pw from voucher where mdate=#" & Mid(strxx, 4, 2) & "-" & Mid(strxx, 1, 2) & "-" & Mid(strxx, 7, 4) & "#", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If mytemp.Fields("pw").Value > 0 Then
                        Text10.Text = mytemp.Fields("pw").Value + 1
                    Else
                        Text10.Text = "1"
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole date and sets the focus highlight colour, so typing replaces the old
    ''' value. Leave clears the selection and restores the normal background.
    ''' </summary>
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Text20.SelectionStart = 0

        Text20.SelectionLength = Len(Text20.Text)
        Text20.BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
    End Sub
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData divided by &H10000 leaves the modifier bits as 1 for Shift, 2 for Ctrl and 4 for
        ' Alt.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Key code 38 is Up. Sending Shift+Tab moves focus to the previous control.
        If KeyCode = 38 Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        On Error Resume Next
        ' Enter (13) is turned into Tab so the form moves forward field by field. A key that was
        ' changed to 0 is swallowed by setting Handled.
        If KeyAscii = 13 Then SendKeys.Send("{tab}")

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.SelectionLength = 0
        Text20.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    ''' <summary>
    ''' Same date rule as Text2, but without voucher numbering. Cancel is kept in a local Boolean,
    ''' where assigning 1 makes it True, and is copied back to the event at the end.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        Dim x As Integer
        Dim fur1 As Boolean
        Text20.Text = Sk_MaskDateConversion(Text20.Text)
        If Not IsDate(Text20.Text) Then
            fur1 = IsMaskDateBlank(Text20)
            If fur1 = False Then
                Cancel = 1
                Text20.Focus()
            End If
        Else
            x = DateCheck(Text20)
            If x = 1 Then Cancel = 1
            Text20.Text = DateFormat(Text20)
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Takes ByRef key codes and has no Handles clause, so it acts only when called directly. The
    ''' same holds for the other Text27, Text34, Text46 and Text47 key routines.
    ''' </summary>
    Private Sub Text27_KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer)
        On Error Resume Next
        If KeyCode = 38 Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text27_KeyPress(ByRef KeyAscii As Integer)
        On Error Resume Next
        If KeyAscii = 13 Then SendKeys.Send("{tab}")
    End Sub
    ''' <summary>
    ''' Combo3 is compared case-sensitively here: "Dr" enables the debit box Text4 and "Cr" enables
    ''' the credit box Text5. After that, the balance is refreshed through SetBalanceV and
    ''' mpShowPartyBalance.
    ''' </summary>
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
        Dim Param As String = String.Empty

        Param = Combo3.Text
        Select Case Param
            Case "Dr"
                Text5.Enabled = False
                Text4.Enabled = True
            Case "Cr"
                Text4.Enabled = False
                Text5.Enabled = True
        End Select
        SetBalanceV(Me)
        Me.mpShowPartyBalance()
    End Sub
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        ' A double click opens the party list through dmLoadCompanyListForVHR.
        dmLoadCompanyListForVHR(Me)
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        Call mpShowPartyBalance()
    End Sub
    ''' <summary>
    ''' A name left in NewPartyNameRplInOutFromMasterCalling is first copied into Text3 and then
    ''' cleared, so it is used only once. The trimmed name is looked up on Mytable3 through the
    ''' party2 index, and the index is left on party2 afterwards.
    ''' </summary>
    Public Sub mpShowPartyBalance()
        On Error Resume Next
        Dim nn As Double
        Dim myNewCode As String = String.Empty
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text3.Text = NewPartyNameRplInOutFromMasterCalling : NewPartyNameRplInOutFromMasterCalling = ""
        End If
        Mytable3.Index = "party2"
        If Len(Text3.Text) >= 0 Then
            Text3.SelectionStart = 0 : Text3.SelectionLength = Len(Text3.Text)
        End If
        myNewCode = LTrim(RTrim(Text3.Text))
        Mytable3.Seek("=", myNewCode)
        If (Mytable3.NoMatch = False) Then
            Dim n As Integer
            n = Mytable3.Fields("pcode").Value
            ' nn stays 0 while Label23 is hidden, so a found party then shows "0.00 Cr.". The
            ' cutoff passed to ReturnBalance is the day after the date in Text2.
            If (Label23.Visible = True) Then
                Dim PickTillDate As Date
                PickTillDate = CDate(Text2.Text).AddDays(1)
                nn = ReturnBalance(n, PickTillDate, 1, 1, Nothing, Nothing)
            End If
            ' A positive balance is shown as debit and anything else as credit with the sign
            ' removed. For example, 1200 shows "1200.00 Dr." and -150.5 shows "150.50 Cr.".
            If nn > 0 Then
                Label23.Text = Format(CDbl(nn), "########0.00") & " Dr."
            Else
                Label23.Text = Format(CDbl(nn) * -1, "########0.00") & " Cr."
            End If
        Else
            Label23.Text = ""
        End If
        ' DoEvents lets the label repaint before control returns to the caller.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Dim ci As Object
        Dim n As Integer

        Dim myNewCode As String = String.Empty
        Mytable3.Index = "party2"
        ' F11 (122) with no modifier asks ReturnCheQueNoForVoucher for a cheque number and writes
        ' it to Text11 unless the result is 0.
        If KeyCode = 122 And Shift = 0 Then
            ci = ReturnCheQueNoForVoucher(Text3.Text, 0)
            If ci <> 0 Then Text11.Text = ci
        End If
        ' Ctrl+E (69 with Shift value 2) or plain F12 (123) shows the matched party's ledger up to
        ' the date in Text2 on MSHFlexGrid2.
        If (KeyCode = 69 And Shift = 2) Or (Shift = 0 And KeyCode = 123) Then
            myNewCode = LTrim(RTrim(Text3.Text))
            Mytable3.Seek("=", myNewCode) : If Mytable3.NoMatch = False Then
                C_ctrl = Text3
                n = Mytable3.Fields("pcode").Value
                PartyLedgerOnGrid(n, "", Text2.Text, MSHFlexGrid2)
            End If

        End If
        ' The index goes back to party1 after the party2 lookups above. Mytable3 is shared, so
        ' other code that seeks on it depends on which index is current.
        Mytable3.Index = "party1"
        If KeyCode = 38 Then SendKeys.Send("+{Tab}")
        ' The same keys as above also show MSHFlexGrid3 and run the ageing fill, even when no
        ' party matched.
        If (KeyCode = 69 And Shift = 2) Or (Shift = 0 And KeyCode = 123) Then
            MSHFlexGrid3.Visible = True
            AgeOutPartyForVoucher(Me)

        End If
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim n, nn As Double

        Dim PN_Mst_sr As String = String.Empty
        ' Lower-case letters a to z are upper-cased while typing, so names are entered in
        ' capitals.
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        ' Enter on an empty box opens the party list. Otherwise, when the showcurrentbal parameter
        ' is on, the balance shown by mpShowPartyBalance is repeated here, and an unknown name
        ' shows a message and keeps focus in the box.
        If KeyAscii = 13 Then
            If Text3.Text = "" Then
                dmLoadCompanyListForVHR(Me)
            Else
                If GetParameterDataTable("showcurrentbal", False, 0) = True Then
                    Mytable3.Index = "party2"
                    PN_Mst_sr = LTrim(RTrim(Text3.Text))
                    Mytable3.Seek("=", PN_Mst_sr)
                    If (Mytable3.NoMatch = False) Then
                        n = Mytable3.Fields("pcode").Value
                        If (Label23.Visible = True) Then
                            Dim PickTillDate As Date
                            PickTillDate = CDate(Text2.Text).AddDays(1)
                            nn = ReturnBalance(n, PickTillDate, 1, 1, Nothing, Nothing)
                        End If
                        If nn > 0 Then
                            Label23.Text = Format(CDbl(nn), "########0.00") & " Dr."
                        Else
                            Label23.Text = Format(CDbl(nn) * -1, "########0.00") & " Cr."
                        End If
                    Else
                        MsgBox("Account Not Found", MsgBoxStyle.OkOnly, "Ledger")
                        Me.Text3.Focus()
                    End If
                    Mytable3.Index = "party1"
                End If
                ' KeyF receives the key event only for Enter on a non-empty name, after any
                ' balance lookup.
                KeyF(eventArgs)
            End If

        End If
        ' Escape (27) on a blank party name sends focus to Text15.
        If KeyAscii = 27 Then
            If Len(LTrim(RTrim(Text3.Text))) = 0 Then
                Text15.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        Text3.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' A non-blank name must match a row of the party list chosen by Combo3 in upper case. The CR
    ''' list takes accounts whose group or parent group is 11, 16 or 17, and the DR list uses its
    ''' own filter. The whole recordset is scanned even after a match is found.
    ''' </summary>
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        Dim fr As Integer
        Dim p As Object, pzrz As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim PN_Mst_sr As String = String.Empty
        Dim ty As Integer
        If Len(LTrim(RTrim(Text3.Text))) > 0 Then
            fr = 0
            p = UCase(Combo3.Text)
            Select Case p
                Case "CR"
                    pzrz = Db.OpenRecordset("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno = 11 or groupunder = 11) or (groupaccno = 16 or groupunder = 16) or (groupaccno = 17 or groupunder = 17))) order by pname", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Text5.Enabled = True
                    Text4.Enabled = False
                Case "DR"
                    pzrz = Db.OpenRecordset("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno <> 16 or groupunder <> 16) or (groupaccno <> 17 or groupunder <> 17))) order by pname ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Text5.Enabled = False
                    Text4.Enabled = True
            End Select
            PN_Mst_sr = UCase(LTrim(RTrim(Text3.Text)))
            ' If Combo3 is neither value, pzrz is never opened and reading RecordCount fails.
            ' Under Resume Next ty stays 0, fr stays 0 and leaving the box is cancelled.
            ty = pzrz.RecordCount
            If ty > 0 Then
                pzrz.MoveFirst()
                Do While pzrz.EOF = False
                    ' The upper-cased name is compared as plain strings, which is case-sensitive
                    ' under the default binary comparison. A row matches only when its stored
                    ' pname is in upper case too.
                    If PN_Mst_sr = pzrz.Fields("pname").Value Then
                        fr = 1
                    End If
                    pzrz.MoveNext()
                Loop
            End If
            If fr = 0 Then Cancel = 1
        End If

        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text34_KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer)
        On Error Resume Next
        If KeyCode = 38 Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text34_KeyPress(ByRef KeyAscii As Integer)
        On Error Resume Next
        If KeyAscii = 13 Then SendKeys.Send("{tab}")
    End Sub
    ''' <summary>
    ''' Command4 is enabled only with a type, a party, a debit above 0 and a credit of 0. For
    ''' example, Text4 "250" with Text5 blank enables it, because Val of a blank is 0.
    ''' </summary>
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text4.Text) > 0 And Val(Text5.Text) = 0 Then
            Command4.Enabled = True
            Text4.Enabled = True
        ElseIf Val(Text4.Text) = 0 Then
            Command4.Enabled = False
            Text4.Enabled = True
        Else
            Command4.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Repeats the TextChanged rule on entry, selects the amount and applies the focus highlight
    ''' colour.
    ''' </summary>
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text4.Text) > 0 Then
            Command4.Enabled = True
            Text4.Enabled = True
            If Len(Text4.Text) >= 0 Then
                Text4.SelectionLength = Len(Text4.Text)
            End If
        ElseIf Val(Text4.Text) = 0 Then
            Command4.Enabled = False
            Text4.Enabled = True
            If Len(Text4.Text) >= 0 Then Text4.SelectionLength = Len(Text4.Text)
        Else
            Command4.Enabled = False
        End If

        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next

        If KeyCode = 38 Then SendKeys.Send("+{Tab}")

    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        On Error Resume Next
        If KeyAscii = 13 Then
            ' Enter advances only once a debit above zero is typed, so a zero amount keeps focus
            ' in the box.
            If Val(Text4.Text) > 0 Then SendKeys.Send("{TAB}")
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        ' Leave formats the text before Validating runs, so a blank debit becomes "0.00" and then
        ' passes the numeric check.
        Text4.Text = Format(Val(Text4.Text), "#########0.00")
        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    ''' <summary>
    ''' Text that is not numeric and not blank is rejected, and so is a negative amount. Any other
    ''' value is rewritten with two decimals.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text4.Text) = False Then
            If Len(LTrim(RTrim(Text4.Text))) > 0 Then
                Cancel = 1
            End If
        ElseIf Val(Text4.Text) < 0 Then
            Cancel = 1
        Else
            Text4.Text = Format(Val(Text4.Text), "########0.00")
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text46_KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer)
        On Error Resume Next
        If KeyCode = 38 Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text46_KeyPress(ByRef KeyAscii As Integer)
        On Error Resume Next
        If KeyAscii = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub Text47_KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer)
        On Error Resume Next
        If KeyCode = 38 Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text47_KeyPress(ByRef KeyAscii As Integer)
        On Error Resume Next
        If KeyAscii = 13 Then SendKeys.Send("{tab}")
    End Sub
    ''' <summary>
    ''' Mirror of the Text4 rule with the two amounts swapped: a credit above 0 and a debit of 0
    ''' enable Command4.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text5.Text) > 0 And Val(Text4.Text) = 0 Then
            Command4.Enabled = True
            Text5.Enabled = True
        ElseIf Val(Text5.Text) = 0 Then
            Command4.Enabled = False
            Text5.Enabled = True
        Else
            Command4.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same entry handling as Text4, applied to the credit amount.
    ''' </summary>
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text5.Text) > 0 Then
            Command4.Enabled = True
            Text5.Enabled = True
            If Len(Text5.Text) >= 0 Then
                Text5.SelectionLength = Len(Text5.Text)
            End If
        ElseIf Val(Text5.Text) = 0 Then
            Command4.Enabled = False
            Text5.Enabled = True
            If Len(Text5.Text) >= 0 Then
                Text5.SelectionLength = Len(Text5.Text)
            End If
        Else
            Command4.Enabled = False
        End If

        Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next


        If KeyCode = 38 Then SendKeys.Send("+{Tab}")

    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next

        If KeyAscii = 13 Then
            ' Enter advances from the credit box only when the amount is above zero.
            If Val(Text5.Text) > 0 Then SendKeys.Send("{TAB}")
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

End Class
