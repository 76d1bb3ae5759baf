' Keyboard, focus and validation handlers for the company scheme entry form. Most text boxes turn
' lime on entry and white on exit, pass typed characters through KeyF, and send Escape along a
' fixed chain that ends at the command buttons, TextPrd or Text1. Date boxes run through
' Sk_MaskDateConversion, DateCheck and DateFormat and keep focus on bad input, and Text6 and Text7
' are also checked against each other as a from/to pair. Changing the serial in Text1 reloads the
' whole form, and Delete removes that serial's header row and detail rows. When the window is
' closed, automatic validation is switched off so these checks cannot hold the form open.
Imports DateFormatDll
Imports System.Data.Odbc
Partial Friend Class Form1003
    Inherits System.Windows.Forms.Form
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData, so integer division by &H10000
        ' gives Shift=1, Control=2 and Alt=4 added together; Ctrl+D (&H20044) gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Any runtime error below is skipped, and execution carries on with the next statement.
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape leaves the box. When List1 has rows, focus goes to Command2 if that button is
            ' visible and enabled, otherwise to Command3. When List1 is empty, focus goes to
            ' Command4.
            If List1.Items.Count > 0 Then 'abs
                If Command2.Visible = True And Command2.Enabled = True Then Command2.Focus() Else Command3.Focus()
            Else
                Command4.Focus()
            End If
        End If

        'PMSG-20798 F2 functionality addition
        If (eventArgs.KeyCode = Keys.F2 And Not eventArgs.Shift = True) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Alt = True) Or (eventArgs.KeyCode = Keys.Insert And Not eventArgs.Shift = True) Or (eventArgs.KeyCode = Keys.D And eventArgs.Control = True) Then
            ' Five combinations open the lookup: F2 without Shift, F2 with Control or Alt (so
            ' Ctrl+Shift+F2 also lands here), Insert without Shift, and Ctrl+D. The current text
            ' is saved first, so it can be put back if GetNMaster leaves the box blank.
            Dim g_SQl As String = String.Empty
            g_SQl = Text14.Text
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text14)
            If Text14.Text.Trim() = "" Then
                Text14.Text = g_SQl
            End If
        End If
        ' Shift+F2 fetches a narration for the header column of companyscheme and passes the
        ' length of the selected text. Ctrl+Shift+F2 and Alt+Shift+F2 pass both this test and the
        ' one above, so both lookups run in turn.
        If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift = True Then
            Call SK_GetNarration_PMS("companyscheme", "header", Text14, Len(Text14.SelectedText), 0)
        End If
    End Sub

    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next

        Text14.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next

        TextSelect(Text15)
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next

        KeyAscii = KeyF(eventArgs)


    End Sub
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next

        Text15.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' Runs on every edit, so the tooltip follows the typed date. If Format raises an error,
        ' the whole statement is skipped and the previous tooltip stays.
        ToolTip1.SetToolTip(Text2, Format(Text2.Text, "long date"))

    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next

        TextSelect(Text2)
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next

        KeyAscii = KeyF(eventArgs)
    End Sub
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        ' Cancel starts from the incoming value and is written back only at the end, so a True set
        ' by an earlier handler is never cleared here.
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim X As Integer
        Dim i As Boolean

        On Error Resume Next
        ' The mask is converted first so that IsDate sees the converted text. A non-date is
        ' accepted only when IsMaskDateBlank reports the box as blank; otherwise the event is
        ' cancelled and focus stays. A valid date goes through DateCheck, where a result of 1
        ' cancels, and DateFormat then rewrites it even when cancelled.
        Text2.Text = Sk_MaskDateConversion(Text2.Text)
        If Not IsDate(Text2.Text) Then
            i = IsMaskDateBlank(Text2)
            If Not i Then
                Cancel = True
                Text2.Focus()
            End If
        Else
            X = DateCheck(Text2)
            If X = 1 Then Cancel = True
            Text2.Text = DateFormat(Text2)
        End If
        eventArgs.Cancel = Cancel
        X = 0
        i = False
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next

        TextSelect(Text3)
        Text3.BackColor = System.Drawing.Color.Lime

        ' An empty remarks box is pre-filled on entry from SK_HeadRemarks using the SCHEME
        ' CIRCULAR REMARKS key.
        If Len(Text3.Text) = 0 Then Text3.Text = SK_HeadRemarks("SCHEME CIRCULAR REMARKS") '26dec2014



        ' In multiline mode, MaxLength 0 lifts the length cap, and KCount is reset so the
        ' triple-Enter count in Text3_KeyPress starts afresh; the caret goes to the start.
        ' Otherwise the box is capped at 100 characters and the caret goes to the end of the
        ' existing text.
        If RkCheckRemarksMultiline() = 1 Then
            Text3.MaxLength = 0
            KCount = 0
            Text3.SelectionStart = 0
        Else
            If Len(Text3.Text) = 0 Then Text3.Text = SK_HeadRemarks("SCHEME CIRCULAR REMARKS") '26dec2014
            Text3.MaxLength = 100
            Text3.SelectionStart = Len(Text3.Text)
        End If
    End Sub


    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If List1.Items.Count > 0 Then 'abs
                If Command2.Visible = True And Command2.Enabled = True Then Command2.Focus() Else Command3.Focus()
            Else
                Command4.Focus()
            End If
        End If

        'PMSG-20798 F2 functionality addition
        If (eventArgs.KeyCode = Keys.F2 And Not eventArgs.Shift = True) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Alt = True) Or (eventArgs.KeyCode = Keys.Insert And Not eventArgs.Shift = True) Or (eventArgs.KeyCode = Keys.D And eventArgs.Control = True) Then
            Dim g_SQl As String = String.Empty
            g_SQl = Text3.Text
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text3)
            If Text3.Text.Trim() = "" Then
                Text3.Text = g_SQl
            End If
        End If
        If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift = True Then
            Call SK_GetNarration_PMS("companySCHEME", "narration", Text3, Len(Text3.SelectedText), 0)
        End If

    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Dim i As Integer

        On Error Resume Next
        ' Lower-case a to z (97 to 122) become capitals by subtracting 32, so typing 'b' (98)
        ' enters 'B' (66). An apostrophe (39) is replaced by Chr(0).
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32
            eventArgs.KeyChar = Chr(KeyAscii)
        ElseIf KeyAscii = 39 Then
            KeyAscii = 0
            eventArgs.KeyChar = Chr(KeyAscii)
        End If
        ' In multiline mode, Enter (13, the only value between 12 and 14) adds to KCount, and any
        ' other key resets it to 0. The third Enter in a row moves focus to Text14, and the loop
        ' leaves KeyChar as Chr(8), the backspace character, for that Enter. In single-line mode
        ' the key goes to KeyF instead.
        If RkCheckRemarksMultiline() = 1 Then
            If KeyAscii > 12 And KeyAscii < 14 Then
                KCount = KCount + 1
                If KCount = 3 Then
                    For i = 10 To 1 Step -1
                        eventArgs.KeyChar = Chr(8)
                    Next i
                    Text14.Focus()

                End If
            Else
                KCount = 0
            End If
        Else
            KeyAscii = KeyF(eventArgs)
        End If
        i = 0
    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next

        Text3.BackColor = System.Drawing.Color.White
        ' Multiline remarks keep their text as typed, and only the caret is moved back to the
        ' start. Single-line remarks have their outer spaces trimmed on exit.
        If RkCheckRemarksMultiline() = 1 Then
            Text3.SelectionStart = 0
        Else
            Text3.Text = Trim(Text3.Text)
        End If
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next

        TextSelect(Text4)
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next

        KeyAscii = KeyF(eventArgs)
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next

        Text4.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        On Error Resume Next
        ' A blank box passes. Non-numeric text such as 'abc' cancels, and a number below zero such
        ' as '-3' cancels; 0 and positive values pass.
        If Not IsNumeric(Text4.Text) Then
            If Trim(Text4.Text).Length > 0 Then Cancel = True
        Else
            If Val(Text4.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next

        TextSelect(Text5)
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next

        KeyAscii = KeyF(eventArgs)
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next

        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' Same rule as Text4: a blank box or a non-negative number is accepted.
        If Not IsNumeric(Text5.Text) Then
            If Trim(Text5.Text).Length > 0 Then Cancel = True
        Else
            If Val(Text5.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next

        TextSelect(Text6)
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        KeyAscii = KeyF(eventArgs)
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next

        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim X As Integer
        Dim i As Boolean

        On Error Resume Next
        ' The first pass checks the raw text. A blank mask is allowed. A real date is reformatted
        ' and, when Text7 holds a date, must not be later than it; otherwise the message shows and
        ' the event cancels.
        If Not IsDate(Text6.Text) Then
            i = IsMaskDateBlank(Text6)
            If Not i Then
                Cancel = True
                Text6.Focus()
            End If
        Else
            Text6.Text = DateFormat(Text6)
            If IsDate(Text7.Text) Then
                If CDate(Text6.Text) > CDate(Text7.Text) Then
                    MsgBox("Please Enter The To Date Greater Than From Date")
                    Cancel = True
                End If
            End If
        End If
        ' The second pass converts the mask and validates again through DateCheck and DateFormat,
        ' as Text2_Validating does. Cancel is never set back to False, so a failure in either pass
        ' keeps focus in the box.
        Text6.Text = Sk_MaskDateConversion(Text6.Text)
        If Not IsDate(Text6.Text) Then
            i = IsMaskDateBlank(Text6)
            If Not i Then
                Cancel = True
                Text6.Focus()
            End If
        Else
            X = DateCheck(Text6)
            If X = 1 Then Cancel = True
            Text6.Text = DateFormat(Text6)
        End If
        eventArgs.Cancel = Cancel
        i = False
    End Sub
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next

        TextSelect(Text7)
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next

        KeyAscii = KeyF(eventArgs)
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next

        Text7.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim ToDate As Date
        Dim MaximumYear As Date
        Dim i As Boolean

        On Error Resume Next
        ' Mirrors the Text6 check: a to-date earlier than the from-date in Text6 is refused with
        ' the same message.
        If Not IsDate(Text7.Text) Then
            i = IsMaskDateBlank(Text7)
            If Not i Then
                Cancel = True
                Text7.Focus()
            End If
        Else
            Text7.Text = DateFormat(Text7)
            If IsDate(Text6.Text) Then
                If CDate(Text7.Text) < CDate(Text6.Text) Then
                    MsgBox("Please Enter The To Date Greater Than From Date")
                    Cancel = True
                End If
            End If
        End If
        Text7.Text = Sk_MaskDateConversion(Text7.Text)
        ToDate = Nothing

        Text7.Text = Sk_MaskDateConversion(Text7.Text)

        ' A box holding only slashes and spaces counts as blank and skips the range check.
        ' Otherwise the date may lie at most three years after the yearto field of Mytable1000's
        ' current record; any later date cancels and keeps focus.
        If Text7.Text.Replace("/", "").Trim <> "" Then
            MaximumYear = Convert.ToDateTime(Mytable1000.Fields("yearto").Value).AddYears(3)
            If CDate(Text7.Text) > MaximumYear Then
                MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
                Cancel = True
                Text7.Focus()
            End If

        End If
        eventArgs.Cancel = Cancel
        i = False

    End Sub
    ''' <summary>
    ''' Unlike Text4 and Text5, a negative number passes here. Only non-blank, non-numeric text
    ''' cancels.
    ''' </summary>
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        On Error Resume Next
        If Not IsNumeric(Text8.Text) Then
            If Trim(Text8.Text).Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        On Error Resume Next
        ' Same rule as Text8.
        If Not IsNumeric(Text9.Text) Then
            If Trim(Text9.Text).Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Combo1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to TextPrd while it is enabled, otherwise to Command4.
            If TextPrd.Enabled = True Then TextPrd.Focus() Else Command4.Focus()
        End If

    End Sub
    Private Sub Combo3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo3.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            TextPrd.Focus()
        End If
    End Sub
    Private Sub Text13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        On Error Resume Next
        KeyAscii = KeyF(e)
    End Sub

    Private Sub Command2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        On Error Resume Next

        ' Keyb sees every key first. Escape then returns focus to Text1, the same as in the
        ' Command3 and Command4 handlers.
        Call Keyb(e)

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        On Error Resume Next

        Call Keyb(e)

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(e)

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Text1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            TextPrd.Focus()
        End If
        ' Insert writes today's date into Text2 in dd/MM/yyyy form.
        If KeyCode = System.Windows.Forms.Keys.Insert Then
            Text2.Text = Format(Today, "dd/MM/yyyy")
        End If

    End Sub
    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next

        ' Each change to the serial re-runs the sno check and save helpers against companyscheme
        ' over G_Con. The form is then emptied before the record for the new serial is read, so
        ' values from the previous record are gone before the read fills the controls. Modify
        ' rights are reset last.
        SK_CheckMultiIntSno(Text1, txtno, "sno", "", "companyscheme", G_Con, "")
        SK_SavemultiIntSno(Text1, "sno", "companyscheme", G_Con, "")
        CompanySchemeClear(Me)
        CompanySchemeRead(Me)
        Sk_SetModifyRights(Me, 0, False, Date.MinValue, "", "", False)
    End Sub
    Private Sub Text1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        ' Every key released in Text1 goes to JK_PrevMultiIntSno, along with the sno, pcode and
        ' date column names and the current Text2 text.
        JK_PrevMultiIntSno(e.KeyCode, Text1, "sno", "pcode", "companyscheme", G_Con, Text2.Text, "date", 0)

        If (e.KeyCode = System.Windows.Forms.Keys.F2) Then
            Dim StrSQL As String = String.Empty
            Dim Title As String = String.Empty
            Dim strWidth As String = String.Empty
            Dim strAlignment As String = String.Empty
            ' F2 opens a multi-column picker over companyscheme, ordered by sno. The width,
            ' alignment and title lists each hold seven comma-separated entries, one per selected
            ' column, so a column added to the query needs an entry in all three.
            strWidth = "1200,1100,1000,1500,1200,3000,3000"
            strAlignment = "1,1,1,1,7,1,1"
            Title = "SNO,DATE,PCODE,CALCULATION ON,NOOFITEM,HEADER,NARRATION"  'TITLE FOR FLEX
            StrSQL = "Select sno,Format([date],'dd/MM/yyyy') AS D ,pcode,calculationon,noofitem,header,narration From companyscheme order by sno"
            ' Text1 is passed twice. Any value the window writes into it fires Text1_TextChanged,
            ' which loads that record.
            Call Sk_MultiColSelectionWindow(Text1, StrSQL, G_Con, Text1, Title, strWidth, strAlignment, 1, 0, vbNullString, "LIST OF COMPANY SCHEME", 0, 1, StrSQL, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            strAlignment = vbNullString
            strWidth = vbNullString
            StrSQL = vbNullString
            Title = vbNullString
        End If
    End Sub
    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        On Error Resume Next
        Dim mess As Integer
        Dim strmsg As String = String.Empty
        Dim title As String = String.Empty
        Dim x1 As Integer
        Dim msgstyle As MsgBoxStyle
        Dim deletedSno As String = String.Empty
        ' Asks for confirmation, then deletes the companyscheme row and every companyschemedetail
        ' row for the serial in Text1. It then clears the form, restores the button captions and
        ' writes a user log.
        msgstyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        title = Delete.Text.Trim
        ' Mid from position 2 drops the first character of the caption. A caption of '&Delete'
        ' gives the prompt '    Delete !!!', followed by 'Are You Sure ?' on a new line.
        strmsg = Space(4) & Mid(title, 2, title.Length) & " !!! " & Chr(13) & "Are You Sure ?"
        mess = MsgBox(strmsg, msgstyle)
        Dim userLogModels As New List(Of UserLogModel)
        ' 6 is the Yes result of a YesNo message box; No leaves everything untouched.
        If mess = 6 Then
            ' The serial is kept before anything is cleared, so the log entry still names the
            ' deleted record.
            deletedSno = Text1.Text
            Text1.Visible = True
            Dim str As String = String.Empty
            ' Adds one log model per item in List1, each holding the number after the last space
            ' of List1.Text. For 'ITEM 12', LastIndexOf gives 4, mm is 5 and the value is 12. With
            ' no space, mm is 0 and the whole text goes to Val, so 'ITEM' gives 0.
            For x1 = 1 To Val(List1.Items.Count)
                rr = List1.Text
                mm = rr.LastIndexOf(" ") + 1
                Dim lastCLName As Integer = Val(rr.Substring(mm))
                userLogModels.Add(New UserLogModel(Val(lastCLName), "", 0, 0, "D", 0))
            Next
            Dim cmd As ADODB.Command
            ' The header row is deleted before its detail rows. Both statements bind sno as a
            ' 255-character wide-string parameter instead of splicing it into the SQL. A fresh
            ' Command is built for the second statement so that it carries only its own parameter.
            str = "delete * from CompanyScheme where sno= ?"
            cmd = New ADODB.Command
            cmd.ActiveConnection = G_Con
            cmd.CommandText = str
            cmd.Parameters.Append(cmd.CreateParameter("sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(Text1.Text)))
            cmd.Execute()
            str = "delete * from companyschemedetail where sno= ?"
            cmd = New ADODB.Command
            cmd.ActiveConnection = G_Con
            cmd.CommandText = str
            cmd.Parameters.Append(cmd.CreateParameter("sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(Text1.Text)))
            cmd.Execute()

            ' After deletion the form is emptied, and the two save buttons get their Accept
            ' captions back.
            CompanySchemeClear(Me)
            Command2.Text = "&Accept"
            Command3.Text = "Accept &Print"
            Text1.Focus()
            ' The log call comes after both deletes and uses the saved serial and the per-item
            ' models marked 'D'.
            WriteUserlog_Thread("Purchase Scheme Circular Delete", deletedSno,
                                        "SCHEMECIRCULAR", "", "", "", "", "", userLogModels, 3, 2101)
        End If
        title = vbNullString
        mess = 0
        strmsg = vbNullString
        msgstyle = MsgBoxStyle.OkOnly
    End Sub
    Private Sub Delete_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Enter
        On Error Resume Next

        ' The Delete button is red while it has focus and turns lime when focus leaves.
        Delete.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Delete_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Leave
        On Error Resume Next

        Delete.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text2.GotFocus
        On Error Resume Next
        ' When JK_IsNullDate, called with 2, reports the box as null, the text is left unselected.
        ' Otherwise the whole entry is selected so it can be typed over. Text6 and Text7 follow
        ' the same rule below.
        If JK_IsNullDate(Text2, 2) Then Exit Sub
        Text2.SelectAll()
    End Sub
    Private Sub Text2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        If JK_IsNullDate(Text6, 2) Then Exit Sub
        Text6.SelectAll()
    End Sub
    Private Sub Text7_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text7.GotFocus
        On Error Resume Next
        If JK_IsNullDate(Text7, 2) Then Exit Sub
        Text7.SelectAll()
    End Sub
    Private Sub Combo3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo3.GotFocus
        On Error Resume Next
        ' The list drops open as soon as the combo gets focus.
        Combo3.DroppedDown = True
    End Sub
    Private Sub Combo2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            TextPrd.Focus()
        End If
    End Sub
    Private Sub List1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.Enter
        On Error Resume Next

        ' Entering List1 highlights row 0 in all eleven lists at once. A list with no rows throws
        ' on index 0; the error is skipped and the remaining lists are still set.
        List1.SetSelected(0, True)
        List6.SetSelected(0, True)
        List2.SetSelected(0, True)
        List3.SetSelected(0, True)
        List4.SetSelected(0, True)
        List5.SetSelected(0, True)
        ListBox1.SetSelected(0, True)
        Lstproduct1free.SetSelected(0, True)
        Lstqty1.SetSelected(0, True)
        Lstproduct2free.SetSelected(0, True)
        Lstqty2.SetSelected(0, True)
    End Sub
    Private Sub List1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.Leave
        On Error Resume Next

        ' On leaving, each list drops its current selection. Where nothing is selected,
        ' SelectedIndex is -1 and SetSelected throws; that error is skipped.
        List1.SetSelected(List1.SelectedIndex, False)
        List6.SetSelected(List6.SelectedIndex, False)
        List2.SetSelected(List2.SelectedIndex, False)
        List3.SetSelected(List3.SelectedIndex, False)
        List4.SetSelected(List4.SelectedIndex, False)
        List5.SetSelected(List5.SelectedIndex, False)
        ListBox1.SetSelected(ListBox1.SelectedIndex, False)
        Lstproduct1free.SetSelected(Lstproduct1free.SelectedIndex, False)
        Lstqty1.SetSelected(Lstqty1.SelectedIndex, False)
        Lstproduct2free.SetSelected(Lstproduct2free.SelectedIndex, False)
        Lstqty2.SetSelected(Lstqty2.SelectedIndex, False)
    End Sub
    Protected Overloads Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        On Error Resume Next
        ' &H10 is the Windows WM_CLOSE message. AutoValidate is turned off before the base handler
        ' runs, so a Validating handler that sets Cancel, such as Text2 holding an invalid date,
        ' cannot stop the form from closing.
        If m.Msg = &H10 Then
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
        End If

        MyBase.WndProc(m)
    End Sub
End Class
