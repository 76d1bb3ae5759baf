' Event handlers for the text boxes of Form4 that edit a product record. They cover entry
' highlighting, key routing, numeric and date validation, lookup windows and the product-number
' workflow. Many boxes follow one pattern: Enter paints the box lime and selects its text, KeyDown
' and KeyPress pass the event to the shared Keyb and KeyF helpers, Leave resets the colour to
' white, and Validating cancels focus loss on bad input and rewrites good input. Text7 drives the
' shared state: it reserves and saves its number through helpers given this form's window handle,
' then reloads the product fields through ProductClear and ProductRecordRead. Several Enter-key
' handlers copy a value into another box before tabbing on, and the txtchargeValue array links its
' boxes so that a value in one fills, or offers choices for, the next.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System
Imports Newtonsoft.Json
Imports PEAPI
Imports System.Math
Imports PMSWNET.clsRnDMsg
Imports DateFormatDll

Partial Friend Class Form4
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Group box hidden by the End and Escape keys in Textprddetail_KeyDownEvent, after focus has
    ''' moved to txtUnit or Text33.
    ''' </summary>
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' List box passed to Sk_Selectionwindow when TextPPlan opens the purchase plan list.
    ''' </summary>
    Public WithEvents ListOldBatch As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Keyb is always called first. Only Space or Ctrl+E then recomputes Text45 from Text13 and
    ''' Text43 through MultiDisc. The result is shown with at least one and at most four decimals,
    ''' so 14.5 shows as "14.5". Text45_Validating later rewrites it with exactly two decimals.
    ''' </summary>
    Private Sub Text45_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text45.KeyDown
        On Error Resume Next
        Dim FinalDis, Pvalue, Svalue As String
        Dim ss As Double

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Space Or (eventArgs.Control = True And eventArgs.KeyCode = System.Windows.Forms.Keys.E) Then

            ss = Val(Text13.Text)
            If Not Val(Text43.Text) = 0 Then

                ' Val followed by ToString normalises each entry, so "10.50" becomes "10.5" and
                ' non-numeric text becomes "0". With Text13 = 10 and Text43 = 5, MultiDisc
                ' receives the single string "10+5".
                Pvalue = Val(Text13.Text).ToString.Trim
                Svalue = Val(Text43.Text).ToString.Trim
                FinalDis = (Pvalue & "+" & Svalue)
                Text45.Text = Format(MultiDisc(FinalDis), "#######0.0###")
            Else
                ' When Text43 is zero or blank, MultiDisc receives the Double from Text13 rather
                ' than a combined string.
                Text45.Text = Format(MultiDisc(ss), "#######0.0###")
            End If
        End If

    End Sub
    Private Sub Text45_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text45.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text45_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text45.Leave
        Text45.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Blank text passes, and any other non-numeric text cancels so focus stays in the box. Numbers
    ''' are rewritten with two decimals, so "7.5" becomes "7.50". Unlike Text46, Text5, Text52 and
    ''' Text6, this box accepts negative values.
    ''' </summary>
    Private Sub Text45_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text45.Validating
        On Error Resume Next
        If Not IsNumeric(Text45.Text) Then
            If Text45.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            Text45.Text = Format(Val(Text45.Text), "########0.00")
        End If
    End Sub

    Private Sub Text46_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text46.Enter
        On Error Resume Next
        Text46.BackColor = System.Drawing.Color.Lime
        Text46.SelectAll()
    End Sub
    Private Sub Text46_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text46.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text46_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text46.Leave
        Text46.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Blank passes, while non-numeric or negative text cancels. Accepted values are normalised
    ''' through Val, so "007.50" becomes "7.5".
    ''' </summary>
    Private Sub Text46_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text46.Validating
        On Error Resume Next
        If Not IsNumeric(Text46.Text) Then
            If Text46.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text46.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text46.Text = Val(Text46.Text).ToString
            End If
        End If
    End Sub

    Private Sub Text47_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text47.Enter
        On Error Resume Next
        Text47.BackColor = System.Drawing.Color.Lime
        Text47.SelectAll()
    End Sub
    Private Sub Text47_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text47.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text47_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text47.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text47_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text47.Leave
        On Error Resume Next
        Text47.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Only non-blank, non-numeric text is rejected; the value is neither range-checked nor
    ''' reformatted.
    ''' </summary>
    Private Sub Text47_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text47.Validating
        On Error Resume Next
        If Not IsNumeric(Text47.Text) Then
            If Text47.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text48_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text48.Enter
        On Error Resume Next
        Text48.BackColor = System.Drawing.Color.Lime
        Text48.SelectAll()
    End Sub
    ''' <summary>
    ''' On Enter, the text is copied into Text13 and a Tab is queued. The copy happens before that
    ''' Tab makes Text48_Validating run, so Text13 gets the text as typed, such as "12.5", not the
    ''' "12.50" the validator writes back.
    ''' </summary>
    Private Sub Text48_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text48.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Text13.Text = Text48.Text
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text48_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text48.Leave
        On Error Resume Next
        Text48.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Accepts -100 through 100 inclusive, so 100.01 or -150 cancels. Accepted values get two
    ''' decimals, so "-5" becomes "-5.00".
    ''' </summary>
    Private Sub Text48_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text48.Validating
        On Error Resume Next
        If Not IsNumeric(Text48.Text) Then
            If Text48.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text48.Text) > 100 Then
                eventArgs.Cancel = True
            Else
                If Val(Text48.Text) < (-100) Then
                    eventArgs.Cancel = True
                Else
                    Text48.Text = Format(Val(Text48.Text), "########0.00")
                End If
            End If
        End If
    End Sub

    Private Sub Text49_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text49.Enter
        On Error Resume Next
        Text49.BackColor = System.Drawing.Color.Lime
        Text49.SelectAll()
    End Sub
    ''' <summary>
    ''' On Enter, copies the text into Text31 before queuing a Tab, just as Text48 does for Text13.
    ''' </summary>
    Private Sub Text49_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text49.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Text31.Text = Text49.Text
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text49_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text49.Leave
        On Error Resume Next
        Text49.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.Lime
        Text5.SelectAll()
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Blank passes, and non-numeric or negative text cancels. Otherwise CStr(Val(...)) drops
    ''' redundant zeros, so "3.0" becomes "3".
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        If Not IsNumeric(Text5.Text) Then
            If Text5.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text5.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text5.Text = CStr(Val(Text5.Text))
            End If
        End If
    End Sub

    Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.Lime
        Text51.SelectAll()
    End Sub
    Private Sub Text51_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text51_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same rule as Text47: only non-blank, non-numeric text is rejected, and the text is left as
    ''' typed.
    ''' </summary>
    Private Sub Text51_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text51.Validating
        On Error Resume Next
        If Not IsNumeric(Text51.Text) Then
            If Text51.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text52_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Enter
        On Error Resume Next
        Text52.BackColor = System.Drawing.Color.Lime
        Text52.SelectAll()
    End Sub
    Private Sub Text52_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text52_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text52_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Leave
        Text52.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same checks as Text5: blank passes, non-numeric or negative text cancels, and accepted
    ''' values are rewritten through CStr(Val(...)).
    ''' </summary>
    Private Sub Text52_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text52.Validating
        On Error Resume Next
        If Not IsNumeric(Text52.Text) Then
            If Text52.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text52.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text52.Text = CStr(Val(Text52.Text))
            End If
        End If
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.Lime
        Text6.SelectAll()
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same rule as Text46, normalising through Val(...).ToString, so "04" becomes "4".
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        If Not IsNumeric(Text6.Text) Then
            If Text6.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text6.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text6.Text = Val(Text6.Text).ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, Text60 only selects its text on entry and does not change colour.
    ''' </summary>
    Private Sub Text60_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.Enter
        On Error Resume Next
        Text60.SelectAll()
    End Sub
    Private Sub Text60_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text60.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text60_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text60.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Text that is not a date is accepted only when IsMaskDateBlank reports the masked box as
    ''' blank; otherwise the change is cancelled and focus is forced back. A parseable date is
    ''' checked by DateCheck, and a result of 1 cancels. The text is rewritten by DateFormat in
    ''' either case, so a rejected date still shows in the reformatted form.
    ''' </summary>
    Private Sub Text60_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text60.Validating
        On Error Resume Next
        Dim checkdate As Integer
        Dim retflag As Boolean

        If Not IsDate(Text60.Text) Then
            retflag = IsMaskDateBlank(Text60)
            If Not retflag Then eventArgs.Cancel = True : Text60.Focus()
        Else
            checkdate = DateCheck(Text60)
            If checkdate = 1 Then eventArgs.Cancel = True
            Text60.Text = DateFormat(Text60)
        End If

        checkdate = 0 : retflag = False
    End Sub
    ''' <summary>
    ''' Runs on every change to the number, including each keystroke, so the reserve and save
    ''' helpers and the full product reload below run repeatedly while typing.
    ''' </summary>
    Sub Text7_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.TextChanged
        On Error Resume Next
        ' When Txtpno1 holds a value, JK_RejectAll is called with it first, before the new number
        ' in Text7 is checked and saved.
        If Txtpno1.Text.Trim.Length > 0 Then
            pmsessgballProduct.JK_RejectAll(Txtpno1.Text, "product", Me.Handle.ToInt32.ToString, 1, Text7)
        End If
        ' The form's window handle, as text, goes to JK_RejectAll and to each SK_ helper, so they
        ' all receive the same value for this form instance.
        SK_CheckMultiIntSno(Text7, Txtpno1, "pno1", "pname", "product", G_Con, Me.Handle.ToInt32.ToString)
        SK_SavemultiIntSno(Text7, "pno1", "product", G_Con, Me.Handle.ToInt32.ToString)
        ' ProductClear runs before ProductRecordRead. Text7_Validating repeats the same pair in
        ' the same order, so a change to this sequence must be made in every copy.
        ProductClear(Me)
        ProductRecordRead(Me)
        ' Multi-unit data is read into dtMUnitPUR only for sector 5 or when useMultiUnit is 1. The
        ' arguments 4101, 2 and False are identical in all four copies of this block.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim clsMUnit As New pmsClsMultiUnit_UC
            clsMUnit.dmReadMultiUnit(dtMUnitPUR, Text7.Text, 4101, 2, False)
        End If

    End Sub
    ''' <summary>
    ''' When Menu4 is 501 and the box is empty, ProductNo(Me) runs before the selection is set, so
    ''' any text it puts in Text7 gets selected as well.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Dim Slen As Integer

        If Menu4 = 501 Then
            If Text7.Text = "" Then ProductNo(Me)
        End If
        ' Selects the whole text by hand; when the text is empty, nothing is selected.
        Slen = Text7.Text.Length
        If Slen > 0 Then
            Text7.SelectionStart = 0
            Text7.SelectionLength = Slen
        End If
        Slen = 0
    End Sub
    ''' <summary>
    ''' Enter moves focus straight to Text2 instead of tabbing. The character then passes through
    ''' KeyValidate. SK_SerialNoValidate receives that possibly changed character, not the one
    ''' typed, together with CheckBox1.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Text2.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        SK_SerialNoValidate(Asc(eventArgs.KeyChar), CheckBox1)

    End Sub
    ''' <summary>
    ''' A blank number skips every check. When Sk_MultiIntNoCreatable refuses the number, a message
    ''' showing the value of P_Cl after that call appears, and focus stays in Text7.
    ''' </summary>
    Private Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        On Error Resume Next
        If Text7.Text.Trim = "" Then Exit Sub
        If Not Sk_MultiIntNoCreatable(Text7, "pno1", "", "product", G_Con, P_Cl, "", Me.Handle.ToInt32.ToString) Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            ' If saving returns False, the product is reloaded at once. If it returns True, the
            ' reload happens only when CheckBox1 is checked, and the box is then unchecked, so a
            ' later True result reloads again only if it is checked anew.
            If Not SK_SavemultiIntSno(Text7, "pno1", "product", G_Con, Me.Handle.ToInt32.ToString) Then
                ProductClear(Me)
                ProductRecordRead(Me)
                If pms.sectorId = 5 Or useMultiUnit = 1 Then
                    Dim clsMUnit As New pmsClsMultiUnit_UC
                    clsMUnit.dmReadMultiUnit(dtMUnitPUR, Text7.Text, 4101, 2, False)
                End If

            Else
                If CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ProductClear(Me)
                    ProductRecordRead(Me)
                    If pms.sectorId = 5 Or useMultiUnit = 1 Then
                        Dim clsMUnit As New pmsClsMultiUnit_UC
                        clsMUnit.dmReadMultiUnit(dtMUnitPUR, Text7.Text, 4101, 2, False)
                    End If
                    CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel

    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.Lime
        Text8.SelectAll()
    End Sub
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Leave fires before Validating, so this handler reads Text8 as typed, before DecimalUpto24
    ''' rewrites it. A positive rate is copied, through DecimalUpto24Num, into both Text30 and
    ''' Text14. Zero, negative or non-numeric text leaves those boxes unchanged.
    ''' </summary>
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Dim Bval As Double

        Text8.BackColor = System.Drawing.Color.White
        If (Val(Text8.Text) > 0) Then
            Bval = Val(Text8.Text)
            Text30.Text = DecimalUpto24Num(Bval)
            Text14.Text = DecimalUpto24Num(Bval)
        End If
        ' This is only a warning, and focus still leaves the box. Because Val of a blank Text9 is
        ' 0, any positive rate shows it until an MRP is entered; for example, 50 against an empty
        ' MRP shows the message.
        If (Val(Text8.Text) > Val(Text9.Text)) Then
            MsgBox("Sale Rate Should Not Be Greater Than MRP")
        End If
        Bval = 0

    End Sub
    ''' <summary>
    ''' Blank passes, and non-numeric or negative text cancels. Accepted text is replaced with what
    ''' DecimalUpto24 returns for the box.
    ''' </summary>
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        If Not IsNumeric(Text8.Text) Then
            If Text8.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text8.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text8.Text = DecimalUpto24(Text8)
            End If
        End If
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.Lime
        Text9.SelectAll()
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same checks as Text8, but accepted values are shown with two decimals, so "120" becomes
    ''' "120.00". Text8_Leave compares the sale rate against this value.
    ''' </summary>
    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        If Not IsNumeric(Text9.Text) Then
            If Text9.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text9.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text9.Text = Format(Val(Text9.Text), "########0.00")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the text on entry, without the colour change used elsewhere.
    ''' </summary>
    Private Sub TextPPlan_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPPlan.Enter

        TextPPlan.SelectAll()

    End Sub
    ''' <summary>
    ''' Lowercase a–z (codes 97–122) are uppercased as typed. On Enter, a name that
    ''' SK_StrvalidateSingle does not accept against the purchaseplan table opens a selection window
    ''' of all distinct plan names, sorted by name. An accepted name is passed to KeyF instead.
    ''' </summary>
    Private Sub TextPPlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPPlan.KeyPress
        On Error Resume Next
        Dim Qrystr As String : Qrystr = ""
        Qrystr = ""
        If (Asc(eventArgs.KeyChar) >= 97) And (Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If (Asc(eventArgs.KeyChar) = 13) Then
            If Not SK_StrvalidateSingle(TextPPlan, "name", "purchaseplan", G_Con, 0, "name", Nothing) Then
                Qrystr = "Select Distinct name As PPlan From Purchaseplan Order by name"
                Sk_Selectionwindow(TextPPlan, Qrystr, "PURCHASE PLAN", G_Con, ListOldBatch, 0)
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Qrystr = Nothing
    End Sub
    ''' <summary>
    ''' Keyb is called from KeyUp here, not from KeyDown as for the other boxes.
    ''' </summary>
    Private Sub TextPPlan_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPPlan.KeyUp
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' End sends focus to txtUnit and Escape sends it to Text33. Both then hide Frame10, and other
    ''' keys do nothing here.
    ''' </summary>
    Private Sub Textprddetail_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Textprddetail.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then txtUnit.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then Frame10.Visible = False
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text33.Focus() : Frame10.Visible = False
    End Sub
    ''' <summary>
    ''' Uppercases a–z by subtracting 32, so 'a' (97) becomes 'A' (65). An apostrophe (39) is
    ''' replaced with ChrW(0).
    ''' </summary>
    Private Sub Textprddetail_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Textprddetail.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) >= 97) And (Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        End If
        If (Asc(eventArgs.KeyChar) = 39) Then eventArgs.KeyChar = ChrW(0)
    End Sub
    ''' <summary>
    ''' Double-click offers choices by array index. Box 1 gets a fixed comma-separated list of
    ''' comparison operators, with box 2 as the following control. Boxes 2 and 3 get the distinct
    ''' tax plan names whose Applicablefor is 1. Box 2's lookup names box 3 as the following
    ''' control, while box 3's names itself. Box 0 has no list.
    ''' </summary>
    Private Sub txtchargeValue_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtchargeValue.DoubleClick
        On Error Resume Next
        Dim Index As Integer = txtchargeValue.GetIndex(eventSender)
        Dim Qrystr As String = ""
        Select Case Index
            Case 1
                Qrystr = ">,<,=,>=,<="
                Call Sk_SelectionwindowTx(txtchargeValue(1), Qrystr, "LIST OF CONDITION", txtchargeValue(2))
            Case 2
                Qrystr = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                Call Sk_Selectionwindow(txtchargeValue(2), Qrystr, "TAX PLAN LIST", G_Con, txtchargeValue(3), 0)
            Case 3
                Qrystr = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                Call Sk_Selectionwindow(txtchargeValue(3), Qrystr, "TAX PLAN LIST", G_Con, txtchargeValue(3), 0)
        End Select
        Index = 0
        Qrystr = Nothing
    End Sub
    ''' <summary>
    ''' Selects all text in boxes 0 to 3; any other index does nothing.
    ''' </summary>
    Private Sub txtchargeValue_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtchargeValue.Enter
        On Error Resume Next
        Dim Index As Integer = txtchargeValue.GetIndex(eventSender)
        Select Case Index
            Case 0
                txtchargeValue(0).SelectAll()
            Case 1
                txtchargeValue(1).SelectAll()
            Case 2
                txtchargeValue(2).SelectAll()
            Case 3
                txtchargeValue(3).SelectAll()
        End Select
        Index = 0
    End Sub
    ''' <summary>
    ''' Typing into box 0 sets box 1 to "&gt;=", and clearing box 0 clears box 1. This runs on every
    ''' change, so an operator picked for box 1 is replaced with "&gt;=" whenever box 0 is edited
    ''' again.
    ''' </summary>
    Private Sub txtchargeValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtchargeValue.TextChanged
        On Error Resume Next

        Dim Index As Integer = txtchargeValue.GetIndex(eventSender)
        If Index = 0 Then
            If Not txtchargeValue(0).Text = "" Then txtchargeValue(1).Text = ">=" Else txtchargeValue(1).Text = ""
        End If

        Index = 0
    End Sub
End Class
