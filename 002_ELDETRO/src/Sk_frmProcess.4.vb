' Handles keyboard, focus and recalculation events for the text boxes of a processing form, plus
' one grid duplicate check. Most boxes follow one pattern: on focus the text is selected and the
' background turns lime, on leaving it goes back to white, Enter is sent on as Tab, and keys pass
' to the shared Keyb, KeyF and KeyValidate helpers. Several handlers recompute the net amount in
' Text4 from Text13, the percentage in Text16 and the deductions in Text17, Text19 and Text25, so
' these must stay in step. On Error Resume Next in nearly every handler means a failing line is
' skipped and the rest still runs.
Imports DateFormatDll.Module1
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Partial Class Sk_frmProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keyb runs first, and Escape then jumps back. Focus goes to Text37 when dgIn already has
    ''' rows, otherwise to Command3.
    ''' </summary>
    Private Sub Text16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If dgIn.Rows.Count > 0 Then
                Text37.Focus()
            Else
                Command3.Focus()
            End If
        End If

    End Sub
    Private Sub Text16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        ' Enter (character 13) becomes a Tab keystroke so focus moves to the next control in tab
        ' order; the key character still passes through KeyValidate afterwards.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Copies Text11 into Text23 and Text29 into Text22, then recomputes Text4; the same block is
    ''' repeated in the Text17, Text19 and Text25 TextChanged handlers and in Text28 LostFocus.
    ''' </summary>
    Private Sub Text16_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text16.LostFocus
        On Error Resume Next
        Text23.Text = Trim(Text11.Text)
        Text22.Text = Trim(Text29.Text)

        ' Example: Text13 = 1000, Text16 = 10, Text17 = 20, Text19 = 5, Text25 = 0 gives 1000 -
        ' 1000*10/100 = 900, then 900 - 25 = 875; with Text16 = 0 the percentage step is skipped
        ' and the result is 1000 - 25 = 975.
        If Val(Text16.Text) = 0 Then
            Text4.Text = Trim(Text13.Text)
            ' Val reads only a leading number, so an empty or non-numeric box counts as 0 here
            ' instead of raising an error.
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        Else
            Text4.Text = Val(Text13.Text) - (Val(Text13.Text) * Val(Text16.Text)) / 100
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        End If
        Text16.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Selecting all the text means typing replaces the old value; the lime colour marks the active
    ''' box until a LostFocus handler resets it.
    ''' </summary>
    Private Sub Text17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text17.GotFocus
        Text17.SelectAll()
        Text17.BackColor = Color.Lime
    End Sub
    Private Sub Text17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next

        Keyb(e)
    End Sub
    Private Sub Text17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        ' Unlike most boxes here, Enter is not turned into Tab in this handler; the key goes to
        ' KeyF before KeyValidate.
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    Private Sub Text17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text17.TextChanged
        ' Runs on every keystroke, so Text4 tracks Text17 as it is typed.
        On Error Resume Next
        Text23.Text = Trim(Text11.Text)
        Text22.Text = Trim(Text29.Text)

        If Val(Text16.Text) = 0 Then
            Text4.Text = Trim(Text13.Text)
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        Else
            Text4.Text = Val(Text13.Text) - (Val(Text13.Text) * Val(Text16.Text)) / 100
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        End If
    End Sub

    Private Sub Text18_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text18.GotFocus
        On Error Resume Next
        Text18.SelectAll()
        Text18.BackColor = Color.Lime
    End Sub
    Private Sub Text18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next

        Keyb(e)
    End Sub
    Private Sub Text18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    Private Sub Text19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text19.GotFocus
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = Color.Lime
    End Sub
    Private Sub Text19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    Private Sub Text19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text19.TextChanged
        ' Same recalculation as Text16 LostFocus, triggered by each change to the Text19
        ' deduction.
        On Error Resume Next
        Text23.Text = Trim(Text11.Text)
        Text22.Text = Trim(Text29.Text)
        If Val(Text16.Text) = 0 Then
            Text4.Text = Trim(Text13.Text)
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        Else
            Text4.Text = Val(Text13.Text) - (Val(Text13.Text) * Val(Text16.Text)) / 100
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        End If
    End Sub


    '------------------------------------
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        ' Escape moves focus to Text33 before the key goes to Keyb, the reverse of the order used
        ' in Text16.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text33.Focus()
        End If
        Keyb(e)
    End Sub
    Private Sub Text20_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text20.GotFocus
        On Error Resume Next
        Text20.SelectAll()
        Text20.BackColor = Color.Lime
    End Sub
    Private Sub Text20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Keyb(e)
        ' PageDown submits through cmdok1 in the same way as Text21 and Text31; Text22, Text23 and
        ' Text3 use cmdok2 instead.
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            cmdok1.PerformClick()
        End If
    End Sub
    Private Sub Text20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        ' Lowercase a–z (97–122) are shifted down by 32 to uppercase, e.g. "a" (97) becomes "A"
        ' (65); no KeyValidate call follows, so letters stay allowed in this box.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text20_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text20.LostFocus
        On Error Resume Next
        Text20.BackColor = Color.White
        ' Both grid arguments are dgIn, so each row is checked against the pair Text33/Text20. On
        ' a match the function has already shown a message and focused Text20, but the focus set
        ' here comes last, so the user ends up on a cleared Text33.
        If jk_checkrepeat(Text33, dgIn, Text20, dgIn) = 1 Then
            Text33.Text = ""
            Text33.Focus()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Walks the rows of target1 and targetx1 in step, takes a value from each row's item string,
    ''' and returns 1 at the first row where both values equal the trimmed text of target and
    ''' targetx. It returns 0 if there is no match, or if an item string is Nothing, which ends the
    ''' scan early.
    ''' </summary>
    Public Function jk_checkrepeat(ByRef target As Control, ByRef target1 As DataGridView, ByRef targetx As Control, ByRef targetx1 As DataGridView) As Short
        On Error Resume Next
        Dim R, C As Integer
        Dim V, V1, c1, value, value1, Part As Object
        Dim C2 As String
        ' Starts from 0 so that an early Return or a full scan without a match reports no
        ' duplicate.
        jk_checkrepeat = 0
        For R = 0 To target1.RowCount - 1
            V = VB6.GetItemString(target1, R)
            If IsNothing(V) Then Return jk_checkrepeat
            ' Scans from the end backwards and stops at the last space. Example: "ABC 12" (length
            ' 6) stops at C = 4; with no space the loop runs out and leaves C = 0.
            For C = Len(V) To 1 Step -1
                c1 = Mid(V, C, 1)
                If c1 = " " Then
                    Exit For
                End If
            Next
            value = LTrim(RTrim(Part(V, C)))
            V1 = VB6.GetItemString(targetx1, R)
            If IsNothing(V1) Then Return jk_checkrepeat
            ' The same backward scan on the second grid's item; C keeps the position found here
            ' for the check below.
            For C = Len(V1) To 1 Step -1
                C2 = Mid(V1, C, 1)
                If C2 = " " Then
                    Exit For
                End If
            Next
            ' When no space was found (C = 0), the whole trimmed item string is used as the second
            ' value.
            If C > 0 Then
                value1 = LTrim(RTrim(Part(V1, C)))
            Else
                value1 = LTrim(RTrim(V1))
            End If
            ' Both halves must match on the same row; a match on only one field does not count as
            ' a duplicate.
            If (Trim(target.Text) = value) And (Trim(targetx.Text) = value1) Then
                If dgIn.Visible = True Then
                Else
                    dgIn.Visible = False
                End If
                MsgBox("Duplicate Product Not Allowed")
                jk_checkrepeat = 1
                targetx.Focus()
                ' Stops at the first duplicate, so the message is shown at most once per call.
                Exit For
            End If

        Next
    End Function
    '------------------------------------
    Private Sub Text21_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text21.GotFocus
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = Color.Lime
    End Sub
    Private Sub Text21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            cmdok1.PerformClick()
        End If
    End Sub
    Private Sub Text21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    '------------------------------------
    Private Sub Text22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            cmdok2.PerformClick()
        End If
    End Sub
    Private Sub Text22_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text22.GotFocus
        On Error Resume Next
        Text22.SelectAll()
        Text22.BackColor = Color.Lime
    End Sub
    Private Sub Text22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    '------------------------------------
    Private Sub Text23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            cmdok2.PerformClick()
        End If
    End Sub
    Private Sub Text23_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text23.GotFocus
        On Error Resume Next
        Text23.SelectAll()
        Text23.BackColor = Color.Lime
    End Sub
    Private Sub Text23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub
    Private Sub Text24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text24.GotFocus
        On Error Resume Next
        ' Opens a fresh ADODB connection on PmsConMfg for each focus event and closes it at the
        ' end of the handler.
        Dim CN1 As New ADODB.Connection
        Dim V2
        CN1.Open(PmsConMfg)
        Text24.BackColor = Color.Lime
        ' The lookup runs only when dgOut holds exactly one row; with zero or several rows the box
        ' keeps its text and is just selected.
        If dgOut.Rows.Count = 1 Then
            dgOut.ReadOnly = False
            V2 = Cutting(dgOut)
            Dim Rs As New ADODB.Recordset
            ' Val turns the value returned by Cutting into a number, so a non-numeric value
            ' becomes 0 and the SQL text stays numeric.
            KSql = "Select * From Product Where Product.Pno1 = " & Val(V2)
            ' A static cursor is opened so RecordCount gives a real count for the check below.
            Rs.Open(KSql, CN1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 Then
                ' The "########0.00" format always shows two decimals, e.g. 12.5 becomes "12.50".
                Text24.Text = Format(Mytable8.Fields("instrate").Value, "########0.00")
            End If
        End If
        Text24.SelectAll()
        Text24.BackColor = Color.Lime
        CN1.Close()
    End Sub
    Private Sub Text24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
        Keyb(e)
    End Sub
    Private Sub Text24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    '------------------------------------
    Private Sub Text25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text25.GotFocus
        On Error Resume Next
        Text25.SelectAll()
        Text25.BackColor = Color.Lime
    End Sub
    Private Sub Text25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    Private Sub Text25_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text25.TextChanged
        On Error Resume Next
        Text23.Text = Trim(Text11.Text)
        Text22.Text = Trim(Text29.Text)

        If Val(Text16.Text) = 0 Then
            Text4.Text = Trim(Text13.Text)
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        Else
            Text4.Text = Val(Text13.Text) - (Val(Text13.Text) * Val(Text16.Text)) / 100
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        End If
    End Sub

    '------------------------------------
    Private Sub Text28_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text28.GotFocus
        On Error Resume Next
        Text28.SelectAll()
        Text28.BackColor = Color.Lime
    End Sub
    Private Sub Text28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        Keyb(e)
        ' F11 or Ctrl+D opens the processing charge detail; with And on two Booleans, D alone
        ' without Control does not trigger it.
        If e.KeyCode = System.Windows.Forms.Keys.F11 Or (e.KeyCode = System.Windows.Forms.Keys.D And e.Control) Then
            Dim VslNo As Integer
            If Command1.Text = "&Accept" Then
                ' Both branches read Text1 the same way; assigning the text to an Integer fails on
                ' non-numeric input, and On Error Resume Next then skips that line.
                VslNo = Text1.Text
            Else
                VslNo = Text1.Text
            End If
            ' The flag is set before the call, so it is already true while
            ' Sk_ProcessingChargedetail runs; its return value replaces the text of Text28.
            isPChargeAmtBoxOpen = True
            Text28.Text = Sk_ProcessingChargedetail(VslNo, Text41.Text)
        End If
        ' Escape leaves to Command1 when dgIn has rows, otherwise to Command3.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If dgIn.Rows.Count > 0 Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    Private Sub Text28_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text28.LostFocus
        ' Resets the colour and repeats the Text4 recalculation, so leaving the charge box
        ' refreshes the totals.
        On Error Resume Next
        Text28.BackColor = Color.White
        Text23.Text = Trim(Text11.Text)
        Text22.Text = Trim(Text29.Text)
        If Val(Text16.Text) = 0 Then
            Text4.Text = Trim(Text13.Text)
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        Else
            Text4.Text = Val(Text13.Text) - (Val(Text13.Text) * Val(Text16.Text)) / 100
            Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
        End If
    End Sub

    '------------------------------------
    Private Sub Text29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text29.GotFocus
        On Error Resume Next
        Text29.SelectAll()
        Text29.BackColor = Color.Lime
    End Sub
    Private Sub Text29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    '------------------------------------
    Private Sub Text3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            cmdok2.PerformClick()
        End If
    End Sub
    Private Sub Text3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = Color.Lime
    End Sub
    Private Sub Text30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text30.KeyDown
        On Error Resume Next
        Keyb(e)
        ' Same F11/Ctrl+D key rule as Text28, but it opens the product short-name quantity detail.
        If e.KeyCode = System.Windows.Forms.Keys.F11 Or (e.KeyCode = System.Windows.Forms.Keys.D And e.Control) Then
            Dim VslNo As Integer
            If Command1.Text = "&Accept" Then
                VslNo = Text1.Text
            Else
                VslNo = Text1.Text
            End If
            ' Sets isProdSNameQtyBoxOpen before calling Sk_ProdSnameQtydetail, whose result
            ' becomes the text of Text30.
            isProdSNameQtyBoxOpen = True
            Text30.Text = Sk_ProdSnameQtydetail(VslNo, Text41.Text)
        End If
    End Sub
    Private Sub Text30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text30.GotFocus
        On Error Resume Next
        Text30.SelectAll()
        Text30.BackColor = Color.Lime
    End Sub
    Private Sub Text30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub
    Private Sub Text31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            cmdok1.PerformClick()
        End If
    End Sub
    Private Sub Text31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            ' UCase converts lowercase letters to uppercase; the converted character then goes to
            ' KeyF, and there is no Enter-to-Tab step here.
            e.KeyChar = UCase(e.KeyChar)
        End If
        KeyF(e)
    End Sub
    Private Sub Text32_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text32.TextChanged
        On Error Resume Next
        ' Every change to Text32, including each typed character, calls ReadProdStartno with the
        ' whole form.
        ReadProdStartno(Me)
    End Sub
End Class
