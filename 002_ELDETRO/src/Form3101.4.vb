' Handles the keyboard and focus events for the item-lookup grid and the entry boxes of a breakage
' entry form. Pressing Enter on a grid row copies that row's name, batch, expiry, MRP and the rate
' chosen in Combo3 into the boxes. It then builds the multi-unit list and moves focus to the
' quantity box Text23. Changes to Text12 and Text23 recompute totals through
' Module3101.BreakageCalTotal. Numeric boxes refuse to lose focus while they hold non-numeric or
' negative text, and the remarks box Text37 works in multiline or 80-character mode depending on
' RkCheckRemarksMultiline.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class Form3101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the Text37 handlers below are bound; the M key
    ''' in Text23 also passes it to dmLoadMultiUnitPanel.
    ''' </summary>
    Public WithEvents Text37 As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Counts consecutive Enter presses in Text37 in multiline mode. It is reset by any other key
    ''' and on entering the box, and a third Enter in a row moves focus to Combo3.
    ''' </summary>
    Dim KCount As Integer

    ''' <summary>
    ''' On Enter, copies the current grid row into the entry boxes, picking columns by the
    ''' useexpdate parameter and the rate name in Combo3, then builds the multi-unit list and hides
    ''' the grid. Keys other than Enter do nothing.
    ''' </summary>
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        ' Any failing step is skipped and the handler carries on, for example a non-numeric
        ' lblUnitNo.Text in CInt or an empty grid cell.
        On Error Resume Next
        Dim i As Integer
        Dim strFieldName As String = String.Empty
        Dim Simp_Itname As Object
        Dim D_11, l, D_113, D_112 As Integer

        ' keyAscii arrives as an integer character code, so it is compared with the numeric value
        ' of Keys.Enter (13).
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Enter Then
            Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
            D_112 = MSHFlexGrid2.Col
            D_113 = MSHFlexGrid2.Row
            ' Only a positive numeric current cell continues. Text such as "abc" or an empty cell
            ' gives Val 0, and the key is then ignored.
            l = Val(MSHFlexGrid2.Text)
            If l > 0 Then
                ' Column 0 holds the item key. The cell text is converted implicitly to Integer,
                ' and the key is used for an exact "=" Seek on pms.Mytable8.
                D_11 = MSHFlexGrid2.TextMatrix(D_113, 0)
                If Val(D_11) > 0 Then
                    pms.Mytable8.Seek("=", Val(D_11))
                    Simp_Itname = MSHFlexGrid2.TextMatrix(D_113, 1)
                    strFieldName = Simp_Itname
                    TextPrd.Text = strFieldName
                    ' With useexpdate on, column 3 holds the expiry and every later column sits
                    ' one place to the right. For example, SaleRate is read from column 8 here and
                    ' from column 7 in the Else branch.
                    If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                        Text21.Text = MSHFlexGrid2.TextMatrix(D_113, 3)
                        Text13.Text = MSHFlexGrid2.TextMatrix(D_113, 4)
                        ' Wrapping in CStr(Val()) turns a blank or non-numeric MRP cell into "0"
                        ' rather than leaving it empty.
                        Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(D_113, 9)))
                        If Combo3.Text = "PurchaseRate" Then
                            ' Combo3 chooses which grid column fills the rate box Text8, passed
                            ' through pms.DecimalUpto24Num. A Combo3 text not listed leaves Text8
                            ' as it was.
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 6))
                        ElseIf Combo3.Text = "NetRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 13))
                        ElseIf Combo3.Text = "TradeRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 7))
                        ElseIf Combo3.Text = "SaleRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 8))
                        ElseIf Combo3.Text = "MSRRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 11))
                        ElseIf Combo3.Text = "InstRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 10))
                        ElseIf Combo3.Text = "MRP" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 9))
                        End If
                    Else
                        Text13.Text = MSHFlexGrid2.TextMatrix(D_113, 3)
                        Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(D_113, 8)))
                        If Combo3.Text = "PurchaseRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 5))
                        ElseIf Combo3.Text = "NetRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 12))
                        ElseIf Combo3.Text = "TradeRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 6))
                        ElseIf Combo3.Text = "SaleRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 7))
                        ElseIf Combo3.Text = "MSRRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 10))
                        ElseIf Combo3.Text = "InstRate" Then
                            Text8.Text = pms.DecimalUpto24Num(MSHFlexGrid2.TextMatrix(D_113, 9))
                        ElseIf Combo3.Text = "MRP" Then
                            ' In this branch MRP is formatted with a fixed two-decimal pattern
                            ' instead of DecimalUpto24Num, so 12.5 shows as "12.50".
                            Text8.Text = Format(Val(MSHFlexGrid2.TextMatrix(D_113, 8)), "#######0.00")
                        End If
                    End If
                    ' The grid structure is cleared only after all its values have been copied,
                    ' because the copies above read from it.
                    MSHFlexGrid2.ClearStructure()
                Else

                End If
                ' This runs for any positive cell, even when the row key was not positive.
                Dim cls_MultiUnit_UC As New pmsClsMultiUnit_UC
                ' Sector 5 passes txtStripBoxLocation and True to dmAddUpMultiUnitList. Other
                ' sectors pass lblUnitNo and False.
                If pms.sectorId = 5 Then
                    Call cls_MultiUnit_UC.dmAddUpMultiUnitList(PmsUCMultiUnit1, Text23, dtMUnitBreakage, MSHFlexGrid2.TextMatrix(i, 23), MSHFlexGrid2.TextMatrix(i, 24), MSHFlexGrid2.TextMatrix(i, 1), CInt(lblUnitNo.Text), txtStripBoxLocation, False, lblbreakage.Text, True, Text19.Name, Text8.Name, Text23.Name, Nothing)

                Else
                    Call cls_MultiUnit_UC.dmAddUpMultiUnitList(PmsUCMultiUnit1, Text23, dtMUnitBreakage, MSHFlexGrid2.TextMatrix(i, 23), MSHFlexGrid2.TextMatrix(i, 24), MSHFlexGrid2.TextMatrix(i, 1), CInt(lblUnitNo.Text), lblUnitNo, False, lblbreakage.Text, False, Text19.Name, Text8.Name, Text23.Name, Nothing)
                End If

                ' When a key was found, focus goes straight to the quantity box. Otherwise it
                ' returns to the product box so another item can be chosen. The grid is hidden in
                ' both cases.
                If Val(D_11) > 0 Then
                    Text23.Focus()
                    MSHFlexGrid2.Visible = False
                Else
                    TextPrd.Focus()
                    MSHFlexGrid2.Visible = False
                End If
            End If
        End If 'END OF ENTER KEY 
        strFieldName = Nothing
        Simp_Itname = Nothing
        D_11 = 0
        l = 0
        D_113 = 0
        D_112 = 0
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' Keystrokes pass through the shared DateFormatDll.Module1.KeyF handler, as in most boxes
        ' on this form.
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        ' Each edit re-runs the total calculation, so totals follow the box while the user types.
        Me.Module3101.BreakageCalTotal(Me)
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
        ' When Text9 already holds a positive value, focus jumps on to Command1, so Text12 is
        ' skipped.
        If Val(Text9.Text) > 0 Then Command1.Focus()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        ' Blank text is allowed, but non-numeric text blocks leaving the box. For example, ""
        ' passes and "12a" cancels.
        If IsNumeric(Text12.Text) = False Then
            If Text12.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged
        On Error Resume Next
        ' Editing the batch clears Check4, as selecting a grid row does.
        Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.SelectAll()
        ' An empty batch sends focus back to the product box, so an item must be picked before the
        ' batch is edited.
        If Text13.Text.Trim.Length = 0 Then TextPrd.Focus()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            KeyAscii = Asc(eventArgs.KeyChar) - 32
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
        KeyAscii = 0
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        If IsNumeric(Text14.Text) = False Then
            If Text14.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        ' In sector 5 or with useMultiUnit 1, a digit key opens the multi-unit retail panel in "F"
        ' mode for this box.
        If IsNumeric(eventArgs.KeyChar) Then
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                Dim objMultiUnitRetail As New pmsClsMultiUnit_UC, retResult As String = String.Empty
                ' Val gives 0 for a non-numeric unit label, where CInt alone would fail.
                Dim retUnits As Integer = CInt(Val(lblUnitNo.Text))

                ' The product key is taken from TextPrd.AccessibleDescription and the batch from
                ' Text13.
                retResult = objMultiUnitRetail.dmLoadMultiUnitPanelForRetail(Text19,
                                                                             txtStripBoxLocation,
                                                                             PmsUCMultiUnit1,
                                                                             retUnits,
                                                                             CLng(TextPrd.AccessibleDescription),
                                                                             Text13.Text,
                                                                             dtMUnitBreakage,
                                                                             False,
                                                                             lblbreakage.Text,
                                                                             Text8.Name,
                                                                             Text23.Name,
                                                                             Text19.Name,
                                                                             "F",
                                                                             Nothing)
                ' A result of "Y" marks the key as handled, so the digit is not also typed into
                ' Text19.
                If retResult = "Y" Then
                    eventArgs.Handled = True
                End If
                Text23.BackColor = System.Drawing.Color.White
            End If
        End If
    End Sub
    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        ' Blank text passes, while non-numeric or negative text cancels. For example, "-1" cancels
        ' and "0" passes.
        If IsNumeric(Text19.Text) = False Then
            If Text19.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text19.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        Dim cancelStatus As Boolean
        ' Text that is not a date is checked by IsMaskDateBlankExp. A False result keeps focus
        ' here, and a valid date is passed to Sk_ValidMSKDateMMYY.
        If VB.IsDate(Text21.Text) = False Then
            cancelStatus = DateFormatDll.Module1.IsMaskDateBlankExp(Text21, pms.UseDateInDMY)
            If cancelStatus = False Then
                eventArgs.Cancel = True
                Text21.Focus()
            End If
        Else
            PmsUtl.Sk_ValidMSKDateMMYY(Text21)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        cancelStatus = False
    End Sub
    Private Sub Text23_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.TextChanged
        On Error Resume Next
        ' Quantity edits re-run the same total calculation as Text12.
        Me.Module3101.BreakageCalTotal(Me)
    End Sub
    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.SelectAll()
        ' Entering the quantity box resets pms.flag, clears Text19 and unchecks Check4 before
        ' anything else runs.
        pms.flag = 0
        Text19.Text = ""
        Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Uses the same retail panel as Text19, but opened in "Q" mode whenever the box is
        ' entered.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim objMultiUnit As New pmsClsMultiUnit_UC
            objMultiUnit.dmLoadMultiUnitPanelForRetail(Text23,
                                                       txtStripBoxLocation,
                                                       PmsUCMultiUnit1,
                                                       CInt(lblUnitNo.Text),
                                                       CLng(TextPrd.AccessibleDescription),
                                                       Text13.Text,
                                                       dtMUnitBreakage,
                                                       False,
                                                       lblbreakage.Text,
                                                       Text19.Name,
                                                       Text8.Name,
                                                       Text23.Name,
                                                       "Q",
                                                       Nothing)
            Text23.BackColor = System.Drawing.Color.White
        End If

    End Sub
    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Dim CPAck As Object
        ' D without Shift fetches a value from PmsUtl.SKP_ReturnCpack for the current product and
        ' the SALE context, and stores it in Text51.
        If (Not eventArgs.Shift) And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            CPAck = PmsUtl.SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Nothing, Nothing, "SALE")
            Text51.Text = CPAck
        End If
        ' PageDown runs Command1_Click directly, as if the button had been clicked.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Call Command1_Click(eventSender, System.EventArgs.Empty)
        DateFormatDll.Module1.Keyb(eventArgs)
        ' M opens the multi-unit panel with Text37, using the product key, batch value and unit
        ' count.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim cls_MultiUnit_UC As New pmsClsMultiUnit_UC()
            Dim txtsaleqty As Double = Val(Text23.Text)

            Call cls_MultiUnit_UC.dmLoadMultiUnitPanel(Text23, Text37, PmsUCMultiUnit1, CInt(Val(lblUnitNo.Text)), CLng(TextPrd.AccessibleDescription), Val(Text13.Text), dtMUnitBreakage, False, lblbreakage.Text)
            ' If the panel leaves the quantity at zero, the earlier quantity is restored. For
            ' example, 5 before and 0 after gives "5" again.
            If txtsaleqty > 0 Then
                If Val(Text23.Text) = 0 Then
                    Text23.Text = txtsaleqty.ToString()
                End If
            End If
        End If
        CPAck = Nothing
    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        ' This handler has no On Error Resume Next, so an error raised in KeyF is not suppressed
        ' here.
        Dim KeyAscii As Integer
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.D Or Asc(eventArgs.KeyChar) = 100 Then KeyAscii = 0
        DateFormatDll.Module1.KeyF(eventArgs)
        KeyAscii = 0
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        If IsNumeric(Text23.Text) = False Then
            If Text23.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text23.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.SelectAll()
        Text37.BackColor = System.Drawing.Color.Lime
        ' In multiline mode MaxLength is set to 0, KCount is cleared and the caret goes to the
        ' start. Otherwise input is capped at 80 characters and the caret goes to the end.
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
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' The F2 variants, Insert and Ctrl+D are passed to GetNMaster together with this form and
        ' Text37.
        If KeyCode = System.Windows.Forms.Keys.F2 Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or KeyCode = System.Windows.Forms.Keys.Insert Or KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
        End If
        ' Shift+F2 calls SK_GetNarration_PMS with "breakage" and "remarks", passing the length of
        ' the current selection.
        If KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            Call SK_GetNarration_PMS("breakage", "remarks", Text37, Len(Text37.SelectedText), 0)
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        KeyCode = 0
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        ' Lowercase letters (codes 97 to 122) are turned into capitals before the key reaches the
        ' box.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        Dim A As Integer, KeyAscii As Integer
        If Asc(eventArgs.KeyChar) = 39 Then
            KeyAscii = 0
        End If
        ' Multiline mode tracks Enter presses in KCount. For example, Enter, Enter, A, Enter
        ' counts 1, 2, 0, 1, and only three unbroken Enters move focus to Combo3.
        If RkCheckRemarksMultiline() = 1 Then
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            ElseIf Asc(eventArgs.KeyChar) = 13 Then
                KCount = KCount + 1
                If KCount = 3 Then
                    For A = 10 To 1 Step -1
                        KeyAscii = 8
                    Next A
                    Combo3.Focus()
                End If
            End If
        Else
            ' Single-line mode uses the shared KeyF handler instead of the Enter counting.
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        KeyAscii = 0
        A = 0
    End Sub
    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
        ' On leaving, multiline text keeps its line breaks and only the caret is reset.
        ' Single-line text is trimmed of outer spaces.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.SelectionStart = 0
        Else
            Text37.Text = Text37.Text.Trim()
        End If
    End Sub
    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        Text43.SelectAll()
        Text43.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        ' Blank text passes, non-numeric or negative text cancels, and any other value is
        ' reformatted to two decimals. For example, "12.5" becomes "12.50".
        If IsNumeric(Text43.Text) = False Then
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
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

End Class
