' Handles focus, keystroke and validation events for a party (account) master entry form. Most
' boxes turn lime on entry and back to white, or to a fixed OLE colour, on exit. Enter advances
' with Tab and the Up arrow steps back with Shift+Tab. The SEZ box is checked against the SEZList
' table and falls back to a pick list. An admin or the Programmer operator can edit the food
' licence label, which is saved as one parameter2 row. Delete confirms, runs the removal helpers
' in a fixed order, logs the action and resets the form through Menu16. Every handler starts with
' On Error Resume Next, so a statement that fails is skipped and the handler carries on.
Imports ADODB
Imports PmsCommon2.SK_G_Mod_Globalfunction
Imports paymentclass
Imports pmsEss
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports EssTable.Es_Table_For_Form
Imports PMSWNET.Sk_ModSelection
Imports PmsGstVal.PmsGstValidation_Classes
Imports VB = Microsoft.VisualBasic
Imports PMSWNET.G_Mod_Globalfunction
Imports DateFormatDll


Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The hidden editor box is only shown while editing. Leaving it hides it again so it does not
    ''' linger over the form.
    ''' </summary>
    Private Sub TxtEditable_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEditable.Leave
        On Error Resume Next
        TxtEditable.Visible = False
    End Sub

    ''' <summary>
    ''' Same highlight pattern as the other boxes: lime while focused, with the whole text selected
    ''' so typing replaces it.
    ''' </summary>
    Private Sub TxtIfscode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtIfscode.Enter
        On Error Resume Next
        TxtIfscode.BackColor = System.Drawing.Color.Lime
        TxtIfscode.SelectAll()
    End Sub

    ''' <summary>
    ''' The Up arrow sends Shift+Tab, which moves focus to the previous control in tab order. It
    ''' mirrors Enter moving forward in the KeyPress handler.
    ''' </summary>
    Private Sub TxtIfscode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtIfscode.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Codes 97 to 122 are the lowercase letters a to z, so typing b (98) stores B. Code 13 (Enter)
    ''' is turned into a Tab to move to the next field.
    ''' </summary>
    Private Sub TxtIfscode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtIfscode.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

    Private Sub TxtIfscode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtIfscode.Leave
        On Error Resume Next
        TxtIfscode.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Lime marks the field that has focus, and SelectAll lets a new figure overwrite the old one.
    ''' </summary>
    Private Sub txtmonthlygross_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtmonthlygross.Enter
        On Error Resume Next
        txtmonthlygross.BackColor = System.Drawing.Color.Lime
        txtmonthlygross.SelectAll()
    End Sub

    Private Sub txtmonthlygross_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtmonthlygross.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab first. Every key code, Enter included, is then passed through
    ''' KeyValidate, and its result replaces the typed character.
    ''' </summary>
    Private Sub txtmonthlygross_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtmonthlygross.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtmonthlygross_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtmonthlygross.Leave
        On Error Resume Next
        txtmonthlygross.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Blank text passes, and so does any non-negative number. Text that is not numeric, such as
    ''' "abc", cancels and keeps focus here. "-5" also cancels. "1234.5" is reformatted to
    ''' "1234.50", and "0.5" becomes "0.50" because of the single forced zero before the decimal
    ''' point.
    ''' </summary>
    Private Sub txtmonthlygross_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtmonthlygross.Validating
        On Error Resume Next
        ' IsNumeric is false for blank text too, so the inner length test is what lets an empty
        ' box be left.
        If Not IsNumeric(txtmonthlygross.Text) Then
            If txtmonthlygross.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else

            If Val(txtmonthlygross.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' Reformatting happens only after the value has passed both checks, so a rejected
                ' entry stays as typed.
                txtmonthlygross.Text = Format(Val(txtmonthlygross.Text), "########0.00")
            End If
        End If
    End Sub

    Private Sub Txtpancadno_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtpancadno.Enter
        On Error Resume Next
        Txtpancadno.BackColor = System.Drawing.Color.Lime
        Txtpancadno.SelectAll()
    End Sub

    Private Sub Txtpancadno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtpancadno.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Uppercases letters the same way as the IFS code box: codes 97 to 122 become capitals. Enter
    ''' is sent on as a Tab.
    ''' </summary>
    Private Sub Txtpancadno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtpancadno.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

    Private Sub Txtpancadno_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtpancadno.Leave
        On Error Resume Next
        Txtpancadno.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtplacedelivery_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtplacedelivery.Enter
        On Error Resume Next
        txtplacedelivery.SelectAll()
        txtplacedelivery.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Key handling for this box is delegated to the shared Keyb and KeyF helpers instead of the
    ''' inline Up/Enter logic the other boxes use.
    ''' </summary>
    Private Sub txtplacedelivery_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtplacedelivery.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub txtplacedelivery_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtplacedelivery.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub txtplacedelivery_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtplacedelivery.Leave
        On Error Resume Next
        txtplacedelivery.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Handles the place-of-supply box exactly like the place-of-delivery box: highlight on entry,
    ''' shared Keyb/KeyF key helpers, white on leave.
    ''' </summary>
    Private Sub txtPlaceOfSupply_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtplaceofsupply.Enter
        On Error Resume Next
        txtplaceofsupply.SelectAll()
        txtplaceofsupply.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtPlaceOfSupply_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtplaceofsupply.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub txtPlaceOfSupply_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtplaceofsupply.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub txtPlaceOfSupply_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtplaceofsupply.Leave
        On Error Resume Next
        txtplaceofsupply.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Opens the SEZ pick list only when the box holds text that SK_Strvalidate rejects against
    ''' SEZList (id and sezname columns, with txtSezNo passed alongside). A blank box or an already
    ''' valid name leaves everything untouched.
    ''' </summary>
    Private Sub txtSez_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSez.DoubleClick
        On Error Resume Next
        Dim Mq As String = String.Empty
        Dim Bolvalue As Boolean
        Bolvalue = (txtSez.Text.Trim <> "")
        If Bolvalue <> False And SK_Strvalidate(txtSez, txtSezNo, "id", "sezname", "SEZList", G_Con, "") = False Then
            Mq = "select sezname from SEZList order by recpos"
            ' The box is cleared before the list window opens. The list query orders SEZ names by
            ' recpos, and the picked name is checked again straight afterwards.
            txtSez.Text = ""
            SK_Selectionwindow(txtSez, Mq, "LIST OF SEZ", G_Con, txtModoftransport, 0)
            Call SK_Strvalidate(txtSez, txtSezNo, "id", "sezname", "SEZList", G_Con, "")
        End If
        Mq = Nothing
    End Sub

    Private Sub txtSez_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSez.Enter
        On Error Resume Next
        txtSez.BackColor = System.Drawing.Color.Lime
        txtSez.SelectAll()
    End Sub

    ''' <summary>
    ''' Shares its pick-list branch with the double-click handler. Letters are uppercased first, in
    ''' the same way as the other text boxes.
    ''' </summary>
    Private Sub txtSez_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSez.KeyPress
        On Error Resume Next
        Dim Mq As String = String.Empty
        Dim Bolvalue As Boolean
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
        If Asc(eventArgs.KeyChar) = 13 Then
            Bolvalue = (txtSez.Text.Trim <> "")
            ' On Enter, a nonblank name that fails the check opens the list. A blank box or a
            ' valid name falls through to KeyF, which handles Enter like the other boxes do.
            If Bolvalue <> False And SK_Strvalidate(txtSez, txtSezNo, "id", "sezname", "SEZList", G_Con, "") = False Then
                Mq = "select sezname from SEZList order by recpos"
                txtSez.Text = ""
                SK_Selectionwindow(txtSez, Mq, "LIST OF SEZ", G_Con, txtModoftransport, 0)
                Call SK_Strvalidate(txtSez, txtSezNo, "id", "sezname", "SEZList", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        Mq = Nothing
    End Sub
    ''' <summary>
    ''' On exit the box gets a fixed OLE colour rather than white. An emptied box forces txtSezNo to
    ''' "0", so no stale id is kept after the name is cleared.
    ''' </summary>
    Private Sub txtSez_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSez.Leave
        On Error Resume Next
        txtSez.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        If txtSez.Text.Trim = "" Then
            txtSezNo.Text = "0"
        End If
    End Sub
    ''' <summary>
    ''' Runs the same SEZList check with a final argument of 1 instead of "". On failure it shows a
    ''' message and cancels, so focus cannot leave until the entry passes.
    ''' </summary>
    Private Sub txtSez_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSez.Validating
        On Error Resume Next
        Dim Mq As String = String.Empty
        If SK_Strvalidate(txtSez, txtSezNo, "id", "sezname", "SEZList", G_Con, 1) = False Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Text6 uses GotFocus/LostFocus rather than Enter/Leave. On exit it returns to the same OLE
    ''' colour as the SEZ box, not to white.
    ''' </summary>
    Private Sub Text6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text6.LostFocus
        On Error Resume Next
        Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' The boxes below share one pattern through GotFocus/LostFocus: select all and turn lime on
    ''' focus, back to white on loss.
    ''' </summary>
    Private Sub Text25_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text25.GotFocus
        On Error Resume Next
        Text25.SelectAll()
        Text25.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text25_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text25.LostFocus
        On Error Resume Next
        Text25.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text18_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text18.GotFocus
        On Error Resume Next
        Text18.SelectAll()
        Text18.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text18_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text18.LostFocus
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub MaskEdBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox1.GotFocus
        On Error Resume Next
        MaskEdBox1.SelectAll()
        MaskEdBox1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox1.LostFocus
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub MaskEdBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus
        On Error Resume Next
        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox2.LostFocus
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text16_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text16.GotFocus
        On Error Resume Next
        Text16.SelectAll()
        Text16.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text16_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text16.LostFocus
        On Error Resume Next
        Text16.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text24_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text24.GotFocus
        On Error Resume Next
        Text24.SelectAll()
        Text24.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text24_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text24.LostFocus
        On Error Resume Next
        Text24.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Unlocks the food licence label only when the operator's group, trimmed and compared
    ''' case-insensitively, is "admin", or when the operator name is exactly "Programmer". Otherwise
    ''' the double-click does nothing and the box stays read-only.
    ''' </summary>
    Private Sub txtfdlabel_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtfdlabel.DoubleClick
        On Error Resume Next
        Dim KKCODE As String = String.Empty
        KKCODE = K_Return_Group(LoginOperator)
        If KKCODE.Trim.ToLower = "admin" Or LoginOperator = "Programmer" Then
            ' Gives the label a visible border, white background and a tab stop while it is
            ' editable. The KeyPress handler reverses all four after saving.
            txtfdlabel.ReadOnly = False
            txtfdlabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txtfdlabel.BackColor = System.Drawing.Color.White
            txtfdlabel.TabStop = True
        End If
        KKCODE = Nothing
    End Sub

    ''' <summary>
    ''' Saves the edited label on Enter, but only while the box is editable, so Enter on the locked
    ''' label does nothing. The value lives in parameter2 under the key PARTYFOODLICNAME, in the
    ''' column named FiledValue2.
    ''' </summary>
    Private Sub txtfdlabel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtfdlabel.KeyPress
        On Error Resume Next
        Dim Mrec As New ADODB.Recordset
        Dim Mrec2 As New ADODB.Recordset
        Dim aa As MsgBoxResult
        Dim Str As String = String.Empty
        Dim KK As Integer
        Dim MSGANS As Integer
        Dim msgstr As String = String.Empty
        Dim cntvalue As String = String.Empty
        Dim mSQl As String = String.Empty
        Dim i As Integer = 0
        If Asc(e.KeyChar) = Keys.Enter Then
            If Not txtfdlabel.ReadOnly Then
                aa = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                Str = txtfdlabel.Text.Trim
                ' The prompt shows the label text indented by four spaces, followed by a
                ' confirmation question on a new line.
                msgstr = Space(4) & Mid(Str, 1, Len(Str)) & " !!! " & vbCr & "Are You Sure."
                MSGANS = MsgBox(msgstr, aa)
                If MSGANS = MsgBoxResult.Yes Then
                    cntvalue = txtfdlabel.Text
                    mSQl = "select * from parameter2 where FieldName1='PARTYFOODLICNAME' "
                    ' A static cursor is used so RecordCount gives the real number of matching
                    ' rows. The pessimistic lock allows the row to be edited in place.
                    Mrec2.Open(mSQl, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    i = Mrec2.RecordCount
                    ' With one or more matching rows, the value is written to the row the cursor
                    ' is on and updated. With none, a new keyed row is added, so saving twice with
                    ' no row present still leaves only one row.
                    If i > 0 Then
                        KK = 1
                        Mrec2.Fields("FiledValue2").Value = cntvalue
                        If Not IsDBNull(Mrec2.Fields("FiledValue2").Value) Then
                            txtfdlabel.Text = Mrec2.Fields("FiledValue2").Value
                        Else
                            txtfdlabel.Text = ""
                        End If
                        Mrec2.Update()
                    Else
                        cntvalue = txtfdlabel.Text
                        Mrec2.AddNew()
                        Mrec2.Fields("FiledValue2").Value = cntvalue
                        Mrec2.Fields("FieldName1").Value = "PARTYFOODLICNAME"
                        Mrec2.Update()
                    End If
                    If Mrec2 IsNot Nothing Then
                        Mrec2.Close()
                    End If
                    ' After saving, the label is relocked, borderless, tinted and removed from the
                    ' tab order. Focus then moves to Text38. Choosing No keeps the box editable.
                    txtfdlabel.ReadOnly = True
                    txtfdlabel.BorderStyle = System.Windows.Forms.BorderStyle.None
                    txtfdlabel.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
                    txtfdlabel.TabStop = False
                    Text38.Focus()
                End If
            End If
        End If
        Mrec = Nothing
        Mrec2 = Nothing
        aa = Nothing
        Str = Nothing
        KK = Nothing
        MSGANS = Nothing
        msgstr = Nothing
        cntvalue = Nothing
        mSQl = Nothing
        i = Nothing
    End Sub

    ''' <summary>
    ''' Enter is sent on as a Tab. The character itself is rebuilt from its own code and left as
    ''' typed.
    ''' </summary>
    Private Sub MaskedBBExp_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedBBExp.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{tab}")
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub
    Private Sub MaskedBBExp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskedBBExp.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub MaskedBBExp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedBBExp.Leave
        On Error Resume Next
        MaskedBBExp.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MaskedBBExp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedBBExp.Enter
        On Error Resume Next
        MaskedBBExp.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The delete button turns red while it has focus as a warning, and returns to lime when focus
    ''' leaves.
    ''' </summary>
    Private Sub btnDelete_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Enter
        On Error Resume Next
        btnDelete.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub btnDelete_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Leave
        On Error Resume Next
        btnDelete.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' PartyCheck(Me, 1) runs first, and a result of 2 stops the delete before the confirmation
    ''' prompt appears. Menu16 holds 703 throughout the delete and is reset to 701 afterwards, with
    ''' Command1's caption set back to Accept.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        On Error Resume Next
        Dim a As Integer
        Dim Ans As MsgBoxResult
        Dim UserLogDatalist As New List(Of PmsUtl.UserLogModel)
        Menu16 = 703
        a = CInt(PartyCheck(Me, 1))
        If a = 2 Then Exit Sub
        Ans = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If Ans = MsgBoxResult.Yes Then
            Menu16 = 703
            ' The web-sync removal is called with the party code before the record itself is
            ' deleted by aWdeletepartyrecord.
            AutoExport.dmDeleteModifiedCodeFromXml_WebSync(Text1.Text.Trim, "party")
            aWdeletepartyrecord(Me)
            ' Only parties whose group number is 20 also get the tax account details table
            ' adjusted, and only when rkChecktaxactable reports that the table exists.
            If Val(TxtgroupNo.Text) = 20 Then
                If rkChecktaxactable() Then
                    AddRemoveFieldForTaxAcDetailsTable(Text2.Text, Text1.Text, 1)
                End If
            End If
            ' Logs the delete with the two balance fields and their absolute difference. For
            ' example, Text17 = 500 and Text30 = 200 log 300. The activity record and the form
            ' clear follow, so the log still reads the values before they are wiped.
            PmsUtl.WriteUserlog_Thread("Account Master Delete", Text1.Text, "ACCOUNT", Math.Abs(Val(Text17.Text) - Val(Text30.Text)), CDbl(Val(Text17.Text)), CDbl(Val(Text30.Text)), "", "", UserLogDatalist, 3, 0)
            pmsComputerPartyActivity(Val(Text1.Text), "DEL")

            PartyClear(Me)
            Text2.Focus()
            Menu16 = 701
            Command1.Text = "&Accept"
        End If
        a = Nothing
        Ans = Nothing
    End Sub

    ''' <summary>
    ''' The four navigation keys are wrapped in BeginText1Navigation and EndText1Navigation around
    ''' SK_PrevMultiIntSno. That helper is called for every key, with Text1 as the code box over the
    ''' party table's pcode and pname columns.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim MJavano As String = String.Empty
        Dim JavaQs As String = String.Empty
        Dim MHeadString As String = String.Empty
        Dim MSizeString As String = String.Empty
        Dim MHideString As String = String.Empty
        If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Down Then
            BeginText1Navigation()
        End If
        Call SK_PrevMultiIntSno(e.KeyCode, Text1, "pcode", "pname", "party", G_Con, Date.MinValue, "", 0)
        If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Down Then
            EndText1Navigation()
        End If
        ' F2 opens a multi-column party picker joined to groupaccount. The comboascdsc parameter
        ' chooses ascending or descending code order. The last column's width of 1 keeps the
        ' account type present but practically hidden.
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then
            MHeadString = "P.CODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATENAME,DLNO,GSTNO,ACCOUNTGROUP,ACCTYPE"
            MSizeString = "1000,2500,3000,3000,2000,3000,2000,2000,2500,1"
            MHideString = "1,1,1,1,1,1,1,1,1,1"
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                JavaQs = "SELECT party.pcode,party.pname,party.address1,party.address2,party.CITY,party.state,party.dlno,party.bstno,groupaccount.groupname, party.ACCOUNTTYPE from party LEFT JOIN  groupaccount On groupaccount.groupaccno=party.accounttype order by pcode ASC"
            Else
                JavaQs = "SELECT party.pcode,party.pname,party.address1,party.address2,party.CITY,party.state,party.dlno,party.bstno,groupaccount.groupname, party.ACCOUNTTYPE from party LEFT JOIN  groupaccount On groupaccount.groupaccno=party.accounttype order by pcode DESC"
            End If
            MJavano = SK_MultiColSelectionWindow(Text1, JavaQs, G_Con, Text2, MHeadString, MSizeString, MHideString, 0, 0, Nothing, "PARTY INVOICE SELECTION", 1, 1, 0, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If

        ' Escape leaves the code box and moves to the name box.
        If e.KeyCode = Keys.Escape Then Text2.Focus()
        MJavano = Nothing
        JavaQs = Nothing
        MHeadString = Nothing
        MSizeString = Nothing
        MHideString = Nothing
    End Sub

    ''' <summary>
    ''' F2 on the name box opens the same picker in fixed descending order. It then looks up the
    ''' code for the exact name now in the box, so the two boxes stay in step.
    ''' </summary>
    Private Sub Text2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyUp
        On Error Resume Next
        Dim Mrec As New ADODB.Recordset
        Dim i As Integer = 0
        Dim MJavano As String = String.Empty
        Dim JavaQs As String = String.Empty
        Dim MHeadString As String = String.Empty
        Dim MSizeString As String = String.Empty
        Dim MHideString As String = String.Empty
        Dim MO0 As String = String.Empty
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then
            MHeadString = "P.CODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATENAME,DLNO,BSTNO,ACCOUNTGROUP,ACCTYPE"
            MSizeString = "1000,2000,3000,3000,2000,3000,2000,2000,2500,1"
            MHideString = "1,1,1,1,1,1,1,1,1,1"

            JavaQs = "SELECT party.pcode,party.pname,party.address1,party.address2,party.CITY,party.state,party.dlno,party.bstno,groupaccount.groupname, party.ACCOUNTTYPE from party LEFT JOIN  groupaccount On groupaccount.groupaccno=party.accounttype order by pcode DESC"

            MJavano = SK_MultiColSelectionWindow(Text1, JavaQs, G_Con, Text1, MHeadString, MSizeString, MHideString, 1, 0, Nothing, "PARTY INVOICE SELECTION", 1, 1, 0, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            MO0 = ""
            ' Single quotes are doubled to keep the name a valid SQL literal, so A'B Traders is
            ' searched as A''B Traders.
            MO0 = "select pcode from party where pname='" & Trim(Text2.Text).Replace("'", "''") & "'"
            Mrec.Open(MO0, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            i = Mrec.RecordCount
            ' A matching row sets Text1 to its numeric code, or to 0 if the code is null. With no
            ' match, Text1 keeps whatever value it had.
            If i > 0 Then
                If IsDBNull(Mrec.Fields("pcode").Value) Then
                    Text1.Text = 0
                Else
                    Text1.Text = Val(Mrec.Fields("pcode").Value)
                End If
            End If
            If Mrec IsNot Nothing Then
                Mrec.Close()
            End If
            Text2.Focus()
        End If
        MJavano = Nothing
        JavaQs = Nothing
        MHeadString = Nothing
        MSizeString = Nothing
        MHideString = Nothing
        MO0 = Nothing
        Mrec = Nothing
        i = Nothing
    End Sub
    ''' <summary>
    ''' Opens the shared master form helper with TxtMsrInfo and SK_FrmDRAMSR, using mode 1.
    ''' </summary>
    Private Sub Command7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        SK_MasterForm(TxtMsrInfo, SK_FrmDRAMSR, 1)
    End Sub
    ''' <summary>
    ''' Unlike the Enter handler above, which only turns the box lime, the GotFocus handler also
    ''' selects the whole text.
    ''' </summary>
    Private Sub MaskedBBExp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedBBExp.GotFocus
        On Error Resume Next
        MaskedBBExp.SelectAll()
        MaskedBBExp.BackColor = System.Drawing.Color.Lime
    End Sub


End Class
