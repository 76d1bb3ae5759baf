' Handles keyboard, focus and validation events for a group of text boxes on a data-entry form,
' most of them party details. Entering a box paints it lime and selects its text. Leaving it
' restores the background, and some boxes also trim their text or check the party table for a
' duplicate. Enter acts as Tab and Up arrow as Shift+Tab, while PageDown and PageUp jump to
' TxtType and TxtMsrInfo. Several boxes force upper case, reject negative or non-numeric amounts,
' or hand F2, Insert and Ctrl+D to shared lookup helpers. Text44 offers a bill-series picker whose
' choices depend on TxtType and on RkCheckTypeWiseSeriesName.
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

#Region "All Control Events"

    ''' <summary>
    ''' Returns Text31 to white when focus leaves, undoing the lime highlight that the Enter
    ''' handlers in this group apply.
    ''' </summary>
    Private Sub Text31_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave
        ' Every handler here starts this way, so a runtime error skips to the next statement
        ' instead of reaching the form; a failing step leaves the rest of the handler running.
        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Lime marks the box that has focus; the matching Leave handler sets it back, so the two must
    ''' stay paired or a box keeps its highlight.
    ''' </summary>
    Private Sub Text32_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.Lime
        ' Selecting all the text makes the first keystroke replace the old value instead of
        ' appending to it.
        Text32.SelectAll()
    End Sub


    ''' <summary>
    ''' Keys.Next is PageDown and Keys.Prior is PageUp; without Shift they jump straight to TxtType
    ''' or TxtMsrInfo, skipping the tab order.
    ''' </summary>
    Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            ' SendKeys posts Shift+Tab, so Up arrow moves focus to the previous control in tab
            ' order, mirroring Enter moving forward.
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        ' Keys.Return is 13, the same code Enter produces as a character, so this comparison
        ' matches the Enter key.
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            ' Posting a Tab makes Enter advance to the next control, the way the form expects data
            ' entry to flow.
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub


    Private Sub Text32_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Leave
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Accepts a blank box or a non-negative number. For example "abc" and "-3" cancel and keep
    ''' focus, while "" passes unchanged.
    ''' </summary>
    Private Sub Text32_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text32.Validating
        On Error Resume Next
        If Not IsNumeric(Text32.Text) Then
            ' Blank or whitespace-only text is allowed through, so the field can be left empty.
            If Text32.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text32.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' A valid value is rewritten with two decimals, e.g. "12.5" becomes "12.50" and
                ' "1234.567" becomes "1234.57".
                Text32.Text = Format(Val(Text32.Text), "########0.00")
            End If
        End If
    End Sub

    Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
        On Error Resume Next
        Text33.BackColor = System.Drawing.Color.Lime
        Text33.SelectAll()
    End Sub

    Private Sub Text33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        ' With Option Strict Off, comparing the Boolean Shift to 0 behaves the same as comparing
        ' it to False in the sibling handlers.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = 0 Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        ' The literal 13 is the Enter character code, the same test other boxes write as
        ' Keys.Return.
        If Asc(eventArgs.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text33_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Leave
        On Error Resume Next
        Text33.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same acceptance rules as Text32 (blank, or a number of zero or more), but a valid value is
    ''' left as typed, not reformatted.
    ''' </summary>
    Private Sub Text33_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text33.Validating
        On Error Resume Next
        If Not IsNumeric(Text33.Text) Then
            If Text33.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text33.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text34_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Enter
        On Error Resume Next
        Text34.BackColor = System.Drawing.Color.Lime
        Text34.SelectAll()
    End Sub

    ''' <summary>
    ''' Text34 has no PageDown, PageUp or lookup keys; only Up arrow is handled.
    ''' </summary>
    Private Sub Text34_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text34.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    ''' <summary>
    ''' Lowercase a to z (codes 97 to 122) are turned to upper case as they are typed, so the stored
    ''' text stays upper case.
    ''' </summary>
    Private Sub Text34_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
        On Error Resume Next
        Dim i As Short
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            ' Replacing KeyChar before the control processes the key inserts the capital letter in
            ' place of the typed one.
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            i = 0
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If

    End Sub
    Private Sub Text34_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Leave

        On Error Resume Next
        Text34.BackColor = System.Drawing.Color.White

        ' Leading and trailing spaces are removed on leave, so what is saved has no padding.
        Text34.Text = Text34.Text.Trim
    End Sub

    Private Sub Text35_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Enter
        On Error Resume Next
        Text35.BackColor = System.Drawing.Color.Lime
        Text35.SelectAll()
    End Sub

    Private Sub Text35_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text35.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text35_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Leave
        On Error Resume Next
        Text35.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same checks as Text33: blank or a non-negative number passes, anything else cancels and
    ''' holds focus.
    ''' </summary>
    Private Sub Text35_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text35.Validating
        On Error Resume Next
        If Not IsNumeric(Text35.Text) Then
            If Text35.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text35.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If

    End Sub

    Private Sub Text36_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Enter
        On Error Resume Next
        Text36.BackColor = System.Drawing.Color.Lime
        Text36.SelectAll()
    End Sub

    Private Sub Text36_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text36.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        ' Because plain F2 is one of the alternatives, F2 with any modifier matches; Insert and
        ' Ctrl+D match too, and all of them go to GetNMaster with this box as target.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text36)
        End If
        ' Shift+F2 has already gone to GetNMaster above and additionally calls SK_GetNarration_PMS
        ' for the dlno2 column of party, passing the selected text's length.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then
            Call SK_GetNarration_PMS("party", "dlno2", Text36, Text36.SelectedText.Length, 0)
        End If
    End Sub
    Private Sub Text36_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text36.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Looks up the typed dlno2 in the party table and warns if another party already has it. The
    ''' warning does not cancel leaving, so focus still moves on.
    ''' </summary>
    Private Sub Text36_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Leave
        On Error Resume Next
        Dim mrs As ADODB.Recordset
        Dim mCheck As String
        Dim mRecordcount As Integer
        mrs = New ADODB.Recordset
        mCheck = String.Empty

        Text36.BackColor = System.Drawing.Color.White
        ' Single quotes are doubled before the value goes into the SQL literal, e.g. A'B becomes
        ' A''B, so the quote does not end the string early.
        mCheck = "Select party.dlno2,party.pname from party where party.dlno2='" & Replace(Trim(Text36.Text), "'", "''") & "'"
        ' A static cursor is used so RecordCount returns the actual number of matching rows.
        mrs.Open(mCheck, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        mRecordcount = mrs.RecordCount
        If mRecordcount > 0 Then
            ' The warning is shown only while Command1 reads "&Accept" and the box is not blank; a
            ' blank value never warns even when rows with a blank dlno2 exist.
            If Command1.Text = "&Accept" Then
                If Text36.Text.Trim <> "" Then
                    ' Chr(13) breaks the message onto a second line, which names the party from
                    ' the first matching row.
                    MsgBox("Duplicate Dlno2. Please Check it !!!" & Chr(13) & "Party Name Having DLNO2. " & mrs.Fields("Pname").Value)
                End If
            End If
        End If
        ' The recordset is closed and released on every path, since nothing returns early from
        ' this handler.
        If Not mrs Is Nothing Then mrs.Close()
        mrs = Nothing
        mCheck = Nothing
        mRecordcount = 0
    End Sub

    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.Lime
        Text37.SelectAll()
    End Sub

    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        ' Same key routing as Text36; here Shift+F2 reads the address3 column of party.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then
            Call SK_GetNarration_PMS("party", "address3", Text37, Len(Text37.SelectedText), 0)
        End If
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub text38_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.Enter
        On Error Resume Next
        Text38.BackColor = System.Drawing.Color.Lime
        Text38.SelectAll()
    End Sub

    ''' <summary>
    ''' Like Text34, Text38 handles only Up arrow on key down.
    ''' </summary>
    Private Sub Text38_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text38.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub text38_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text38.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text38_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.Leave
        On Error Resume Next
        Text38.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.Lime
        Text4.SelectAll()
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        ' Same F2, Insert and Ctrl+D routing as Text36, with Text4 as target.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text4)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then
            ' Shift+F2 here reads the address2 column of party.
            Call SK_GetNarration_PMS("party", "address2", Text4, Len(Text4.SelectedText), 0)
        End If
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim i As Short
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            i = 0
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub Text44_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.Enter
        On Error Resume Next
        Text44.BackColor = System.Drawing.Color.Lime
        Text44.SelectAll()
    End Sub


    ''' <summary>
    ''' Enter on an empty box opens a bill-series picker filtered by the series mode and, in mode 1,
    ''' by TxtType. Enter on a filled box goes to KeyF instead.
    ''' </summary>
    Private Sub Text44_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text44.KeyPress
        On Error Resume Next
        Dim mQry As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            ' Converts a lowercase letter to upper case by a longer route than the other boxes,
            ' with the same result.
            eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            If Text44.Text.Trim = "" Then
                ' Result 1 filters series by TxtType; result 2 offers every listed bill type at
                ' once; any other result opens no picker.
                If RkCheckTypeWiseSeriesName() = 1 Then
                    ' In mode 1, DISTRIBUTION shows SALE and TOUT series, CREDIT shows CDT and
                    ' DEBIT shows DBT; any other TxtType value opens nothing.
                    If TxtType.Text.Trim.ToUpper = "DISTRIBUTION" Then
                        ' VB's Or does not short-circuit, so SK_Strvalidate runs even though the
                        ' box is known to be blank, and the blank test alone makes the condition
                        ' true.
                        If Text44.Text.Trim = "" Or Not SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "") Then
                            mQry = "select * from  BillSeries where BillType='SALE' Or BillType='TOUT'"
                            Call Sk_Selectionwindow(Text44, mQry, "BillSeries LIST", G_Con, Command3, 0)
                            ' After the picker writes into Text44, the value is validated again
                            ' against billseries, which also involves Text86.
                            Call SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "")
                        End If
                    ElseIf TxtType.Text.Trim.ToUpper = "CREDIT" Then
                        If Text44.Text.Trim = "" Or Not SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "") Then
                            mQry = "select * from  BillSeries where BillType='CDT'"
                            Call Sk_Selectionwindow(Text44, mQry, "BillSeries LIST", G_Con, Command3, 0)
                            Call SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "")
                        End If

                    ElseIf TxtType.Text.Trim.ToUpper = "DEBIT" Then
                        If Text44.Text.Trim = "" Or Not SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "") Then
                            mQry = "select * from  BillSeries where BillType='DBT'"
                            Call Sk_Selectionwindow(Text44, mQry, "BillSeries LIST", G_Con, Command3, 0)
                            Call SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "")
                        End If
                    End If
                ElseIf RkCheckTypeWiseSeriesName() = 2 Then
                    If Text44.Text.Trim = "" Or Not SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "") Then
                        ' Mode 2 lists SALE, TOUT, CDT, DBT, SAMPLE and QUOTATION series together,
                        ' whatever TxtType holds.
                        mQry = "select * from  BillSeries where BillType='SALE' Or BillType='TOUT' Or BillType='CDT' Or BillType='DBT' Or BillType='SAMPLE' Or BillType='QUOTATION'"
                        Call Sk_Selectionwindow(Text44, mQry, "BillSeries LIST", G_Con, Command3, 0)
                        Call SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "")
                    End If
                End If
            Else
                ' A non-blank box passes the key event to KeyF.
                Call KeyF(eventArgs)
            End If
        End If

        mQry = Nothing

    End Sub
    Private Sub Text44_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.Leave
        On Error Resume Next
        ' Unlike the other boxes, Text44 goes back to a fixed OLE colour value, not white, when
        ' focus leaves.
        Text44.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text44_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text44.Validating
        On Error Resume Next
        ' Focus stays in Text44 until SK_Strvalidate accepts its value against the billseries
        ' table.
        If Not SK_Strvalidate(Text44, Text86, "SerialNo", "SeriesName", "billseries", G_Con, "") Then eventArgs.Cancel = True
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text5)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then
            ' Shift+F2 here reads the city column of party.
            Call SK_GetNarration_PMS("party", "city", Text5, Len(Text5.SelectedText), 0)
        End If
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Dim i As Short
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            i = 0
        End If
        If Asc(eventArgs.KeyChar) = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Clearing Text6, or leaving only spaces in it, also empties txtstateno so the two fields stay
    ''' consistent.
    ''' </summary>
    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        If Text6.Text.Trim = "" Then
            txtstateno.Text = ""

        End If

    End Sub
#End Region

End Class
