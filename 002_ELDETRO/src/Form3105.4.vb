' These are the event handlers behind the text boxes of a shortage-entry form, which is a partial
' class. Most boxes highlight lime while focused, send keystrokes through KeyF and often
' KeyValidate, and use Validating to keep focus when the text is bad. Text5 holds the record
' number. Its handlers check that no other machine has reserved the number, save the reservation
' under this window's handle, clear the form and load the record through ShortageEditRead. Text19
' and Text23 can open the multi-unit panel, Text21 checks batch expiry, and Text37 holds remarks
' that switch between single-line and multiline handling. Every handler except Text6_Leave starts
' with On Error Resume Next, so a failing step is skipped and the rest still runs.
Option Strict Off
Option Explicit On

Imports Word = Microsoft.Office.Interop.Word
Imports Access = Microsoft.Office.Interop.Access
Imports ADODB
Imports Microsoft.VBE.Interop
Imports System.Drawing
Imports System.Data.OleDb
Imports Newtonsoft.Json


Partial Class Form3105
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selecting all the text on entry means the first keystroke replaces the old value; the lime
    ''' colour marks the active box until Leave sets it back to white.
    ''' </summary>
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        ' KeyF sees the raw key event first. KeyValidate then maps the character code, and its
        ' result replaces the typed character, so the filtering rules live in that function.
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
    End Sub
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Focus stays in the box only when the text is non-blank and not numeric. An empty box passes,
    ''' and so does a negative number, which Text19, Text23 and Text43 would reject.
    ''' </summary>
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        If Not IsNumeric(Text14.Text) Then
            If Text14.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next

        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime


    End Sub
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' The character is filtered here before the multi-unit test below, so that test sees the
        ' mapped character, not the key as typed.
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))

        ' The panel is considered only when sectorId is 5 or useMultiUnit is 1. In every other
        ' case Text19 acts like a plain numeric box.
        If sectorId = 5 Or useMultiUnit = 1 Then
            Dim strDmloadMultiunit As String = String.Empty
            If IsNumeric(eventArgs.KeyChar) Then
                Dim pmsObjMltUnitShortage As New pmsClsMultiUnit_UC
                ' Text19 is passed as the target box together with the names of Text8, Text23 and
                ' Text19 and the letter "F". Text23_KeyDown makes the same call with "Q" and a
                ' different order of field names.
                strDmloadMultiunit = pmsObjMltUnitShortage.dmLoadMultiUnitPanelForRetail(Text19, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitShortage, False, lblPack.Text, Text8.Name, Text23.Name, Text19.Name, "F", Text78)
                ' A return of "Y" marks the key as handled, so the digit is not inserted. Any
                ' other return, including the empty string left when the call fails, lets the
                ' digit through.
                If strDmloadMultiunit = "Y" Then
                    eventArgs.Handled = True

                End If
            End If
        End If

    End Sub
    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        ' This rejects text that is non-blank and non-numeric, and also negative values. For
        ' example "-3" is cancelled, while "" and "4.5" pass.
        If Not IsNumeric(Text19.Text) Then
            If Len(LTrim(RTrim(Text19.Text))) > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text19.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text20 gets only the KeyF processing, with no highlighting or validation.
    ''' </summary>
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Dim ansDtmf As MsgBoxResult
        Text21.BackColor = System.Drawing.Color.White

        ' The date is reformatted as dd/MM/yyyy or MM/yyyy depending on UseDateInDMY. If CDate
        ' fails, the whole assignment is skipped, the typed text stays as it is, and IsDate below
        ' decides whether the expiry checks run.
        Text21.Text = Format(CDate(Text21.Text), IIf(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))

        If IsDate((Text21.Text)) Then
            ' Expired batches are compared with Now. A date already past shows a plain warning and
            ' sends focus back to Text21.
            If CDate(Text21.Text) < Now Then
                Text21.Focus()
                MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), IIf(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
            ElseIf CDate(Text21.Text) <= Today.AddDays(Val(GetParameterDataTable("nearexpirydays", False, 0).ToString)) Then
                ' When defaultmboxcancel is True, DefaultButton2 makes Cancel the default, so
                ' pressing Enter rejects the date.
                If GetParameterDataTable("defaultmboxcancel", False, 0) = True Then
                    ansDtmf = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), IIf(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel)
                Else
                    ansDtmf = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), IIf(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
                End If
                ' Cancel sends the user back to correct the date. OK accepts it as entered.
                If ansDtmf = MsgBoxResult.Cancel Then
                    Text21.Focus()
                    Exit Sub
                End If
            End If
        End If
        ansDtmf = 0
    End Sub
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        ' A text that is not a date can still pass if IsMaskDateBlankExp accepts it as a blank
        ' mask. Otherwise leaving is cancelled and focus returns to the box.
        If Not IsDate(Text21.Text) Then
            If IsMaskDateBlankExp(Text21, UseDateInDMY) = False Then
                eventArgs.Cancel = True
                Text21.Focus()
            End If
        End If
    End Sub
    Private Sub Text23_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.TextChanged
        On Error Resume Next
        ' Totals are recalculated on every change to Text23, so they follow each keystroke and not
        ' just the final value.
        Module3105.ShortageCalTotal(Me)
    End Sub
    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Dim found As Integer
        Text23.SelectAll()
        found = 0
        Text23.BackColor = System.Drawing.Color.Lime
        found = 0
    End Sub
    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next

        ' D without Shift replaces Text51 with the result of SKP_ReturnCpack. That call works from
        ' the product id held in TextPrd.AccessibleDescription and from Text23, with the "SALE"
        ' tag.
        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Text51.Text = SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Nothing, Nothing, "SALE")
        End If


        If (eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown) Then
            ' PageDown acts as a click on Command1 while the focus is in the quantity box.
            Call Command1_Click(eventSender, System.EventArgs.Empty)
        End If

        Call Keyb(eventArgs)
        ' M opens the multi-unit panel for Text23. Unlike in Text19, the return value is ignored
        ' here.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim pmsObjMltUnitShortage As New pmsClsMultiUnit_UC
            pmsObjMltUnitShortage.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitShortage, False, lblPack.Text, Text19.Name, Text8.Name, Text23.Name, "Q", Text78)
        End If

    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        Dim lc As Integer
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then
            lc = 0
        End If
        ' The lc assignments around this point change nothing. The effective work is the same KeyF
        ' and KeyValidate filtering used by the other numeric boxes.
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))

        lc = 0
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        ' This gives the same accept and reject rules as Text19_Validating: blank or non-negative
        ' numbers pass.
        If Not IsNumeric(Text23.Text) Then
            If Text23.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text23.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.SelectAll()
        Text37.BackColor = System.Drawing.Color.Lime

        ' The remarks mode is decided again on every entry. Mode 1 removes the length limit,
        ' resets the KCount Enter counter that KeyPress uses, and puts the caret at the start.
        ' Otherwise input is capped at 80 characters with the caret at the end.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.MaxLength = 0
            KCount = 0
            Text37.SelectionStart = 0
        Else
            Text37.MaxLength = 80
            Text37.SelectionStart = Len(Text37.Text)
        End If
    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        ' In multiline mode no lookup keys are routed. Keyb still runs in both modes.
        If RkCheckRemarksMultiline() = 1 Then
        Else
            ' KeyCode carries no modifier bits, so the first term already matches F2 with any
            ' modifier. The whole test therefore reduces to F2, Insert or Ctrl+D, which all go to
            ' GetNMaster.
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
                Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
            End If
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
                ' Shift+F2 therefore runs GetNMaster first and then this narration lookup, which
                ' uses the length of the current selection.
                Call SK_GetNarration_PMS("shortage", "remarks", Text37, Len(Text37.SelectedText), 0)
            End If
        End If
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        Dim lPos As Integer
        Dim cnt As Integer
        ' Only the letters a to z are upper-cased. Digits, punctuation and control characters pass
        ' through unchanged.
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        ' In multiline mode KCount counts consecutive Enter presses (code 13), and any other
        ' character resets it to 0. The third Enter in a row moves focus to Combo3, so three
        ' Enters leave the remarks box.
        If RkCheckRemarksMultiline() = 1 Then
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            Else
                If Asc(eventArgs.KeyChar) = 13 Then
                    KCount = KCount + 1
                    If KCount = 3 Then
                        For cnt = 10 To 1 Step -1
                            lPos = 8
                        Next
                        Combo3.Focus()
                    End If
                End If
            End If
        Else
            ' In single-line mode the remarks box uses the same KeyF routing as the other boxes.
            Call KeyF(eventArgs)
        End If
        lPos = 0
        cnt = 0
    End Sub
    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White

        ' Multiline remarks are kept exactly as typed. Single-line remarks have their outer spaces
        ' trimmed when focus leaves.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.SelectionStart = 0
        Else
            Text37.Text = Text37.Text.Trim

        End If
    End Sub
    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        Text43.SelectAll()
        Text43.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Text43 uses the same KeyF and KeyValidate filtering as the quantity boxes.
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        ' Valid non-negative values are rewritten with two decimals, so "12.5" becomes "12.50" and
        ' "7" becomes "7.00". Blank text passes unchanged.
        If Not IsNumeric(Text43.Text) Then
            If Text43.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text43.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text43.Text = Format(Val(Text43.Text), "########0.00")
            End If
        End If
    End Sub
    Public Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        ' When Text78 has text, JK_RejectAll runs for this window first, before the new number is
        ' checked. The reservation is then checked and saved under the window handle.
        If Text78.Text.Trim.Length > 0 Then
            pmsessgballShortage.JK_RejectAll(Text78.Text, "shortage", CStr(Me.Handle.ToInt32), 1, Text5)
        End If
        SK_CheckMultiIntSnoDAO(Text5, Text78, "[invno]", "", "shortage", pms.Db, CStr(Me.Handle.ToInt32))
        SK_SavemultiIntSnoDAO(Text5, "invno", "shortage", pms.Db, CStr(Me.Handle.ToInt32))
        ' The form is cleared before the read so that fields from the previous record do not
        ' survive. Because this runs on every change, each intermediate number typed is loaded in
        ' turn.
        Call ShortageClear(Me)
        With Text5
            Call ShortageEditRead(.Text, pmsFrmOtherInfoShortage, Me)
        End With

    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Dim compname As String = String.Empty
        Dim res As Boolean
        compname = My.Computer.Name
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape first checks that no other machine has reserved the number. A conflict shows
            ' a message naming the machine and keeps focus on Text5.
            res = Sk_MultiIntNoCreatableDAO(Text5, "Invno", "", "SHORTAGE", pms.Db, compname, "", CStr(Me.Handle.ToInt32))
            If res = False Then
                Call MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & compname & " ???", vbInformation)
                Text5.Focus()
            Else
                res = SK_SavemultiIntSnoDAO(Text5, "Invno", "SHORTAGE", pms.Db, CStr(Me.Handle.ToInt32))
                If res = True Then
                    ' The record is reloaded only when Check3 is ticked, and Check5 is then
                    ' cleared. Focus then goes to List1 if it has items, otherwise to TextPrd.
                    If Check3.CheckState = 1 Then
                        Call ShortageClear(Me)
                        With Text5
                            Call ShortageEditRead(.Text, pmsFrmOtherInfoShortage, Me)
                        End With
                        Check5.CheckState = 0
                    End If
                    If List1.Items.Count > 0 Then
                        List1.Focus()
                    Else
                        TextPrd.Focus()
                    End If
                End If
            End If
        End If
        compname = Nothing
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
        On Error Resume Next
        ' Empty text ignores all keys. Otherwise Insert sets Text6 to today and F2 opens the
        ' record picker.
        If Text5.Text = "" Then
        Else
            Dim compname As String = String.Empty
            compname = My.Computer.Name
            Dim strSql As String = String.Empty
            Dim strColumns, strWidths, strAligns As String
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
                pmsessgballShortage.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "shortage", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
            End If
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
                Text6.Text = Today.ToString
            End If
            strColumns = String.Empty
            strWidths = String.Empty
            strAligns = String.Empty
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
                ' The headings, widths and alignment codes are parallel comma lists, five entries
                ' each, matching the five columns of the SELECT below.
                strColumns = "INVNO,DATE ,GROSS,NO. OF ITEMS,CALCULATION ON"
                strWidths = "2000,2000,2000,2000,2000"
                strAligns = "1,1,7,7,1"
                ' When comboascdsc is True the picker lists invno in ascending order. Otherwise
                ' the highest numbers come first.
                If GetParameterDataTable("comboascdsc", False, 0) = True Then
                    strSql = "SELECT SHORTAGE.INVNO, Format(SHORTAGE.INVDATE,'dd/MM/yyyy') As INVDATE, format(SHORTAGE.gross,'#########0.00'), SHORTAGE.noitem, SHORTAGE.calculationon FROM SHORTAGE Order By invno,invdate"
                Else
                    strSql = "SELECT SHORTAGE.INVNO, Format(SHORTAGE.INVDATE,'dd/MM/yyyy') As INVDATE, format(SHORTAGE.gross,'#########0.00'), SHORTAGE.noitem, SHORTAGE.calculationon FROM SHORTAGE Order By invno desc,invdate"
                End If
                ' The picker lists existing SHORTAGE rows over pms.G_Con, with Text5 and Text6
                ' passed as its target boxes.
                Call Sk_MultiColSelectionWindow(Text5, strSql, pms.G_Con, Text6, strColumns, strWidths, strAligns, 0, 0, Nothing, "SHORTAGE EXISTING RECORDS", 1, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' After a pick, the chosen number is checked again for a reservation by another
                ' machine.
                If Sk_MultiIntNoCreatableDAO(Text5, "invno", "", "SHORTAGE", pms.Db, compname, "", Me.Handle.ToInt32.ToString) = False Then
                    Call MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & compname & " ???", vbInformation)
                    Text5.Focus()
                End If
            End If
            ' This call runs for every key on a non-empty box. So F2 calls
            ' SK_PrevMultiStrSnoDAOAll both before and after the picker.
            pmsessgballShortage.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "shortage", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
            compname = Nothing
            strSql = Nothing
            strColumns = Nothing
            strWidths = Nothing
            strAligns = Nothing
        End If
    End Sub
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        Dim compname As String = String.Empty
        Dim res As Boolean
        compname = My.Computer.Name
        ' A number reserved elsewhere cancels the leave. Otherwise the reservation is saved, and a
        ' failed save also cancels.
        res = Sk_MultiIntNoCreatableDAO(Text5, "invno", "", "SHORTAGE", pms.Db, compname, "", CStr(Me.Handle.ToInt32))
        If res = False Then
            Call MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & compname & " ???", vbInformation)
            eventArgs.Cancel = True
        Else
            ' This path saves through SK_SavemultiStrSnoDAO, while TextChanged and Escape use
            ' SK_SavemultiIntSnoDAO.
            If SK_SavemultiStrSnoDAO(Text5, "invno", "shortage", pms.Db, CStr(Me.Handle.ToInt32)) = False Then
                eventArgs.Cancel = True
            ElseIf Check5.CheckState = 1 Then
                Call ShortageClear(Me)
                With Text5
                    Call ShortageEditRead(.Text, pmsFrmOtherInfoShortage, Me)
                End With
                Check5.CheckState = 0
            End If
        End If
        pms.Mytable3105.Index = "sale1"
        ' The numeric check comes last, so the save and any reload have already run by the time
        ' non-numeric text cancels the leave.
        If Not IsNumeric(Text5.Text) Then eventArgs.Cancel = True
        compname = Nothing
    End Sub
    ''' <summary>
    ''' Text51 is also filled from Text23 by the D key, so it may already hold a value when entered.
    ''' </summary>
    Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.SelectAll()
        Text51.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text51_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next

        ' The Up arrow moves back from the date box to the record number.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Up) Then
            Text5.Focus()
        End If
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        ' Unlike the other handlers, this one has no On Error Resume Next, so an error raised here
        ' is not suppressed.
        Text6.BackColor = System.Drawing.Color.White
    End Sub

End Class
