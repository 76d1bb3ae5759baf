' Event handlers for one part of a purchase-plan form, covering the company, group, supplier,
' rate-type, percent, KOT value and purchase-item text boxes. Most boxes follow the same cycle:
' Enter paints the box lime (many also select its text), Leave restores a resting colour and
' sometimes reformats the number, and hovering sets a tooltip. Pressing Enter in a lookup box
' first checks the typed entry against the database through G_Con. A blank or unrecognised entry
' opens a selection window, and a valid one goes to KeyF or fills List1 or List2. KeyDown handlers
' pass keys to Keyb, and numeric boxes filter each typed character before it is inserted.
Option Strict Off
Option Explicit On

Imports ADODB
Imports DateFormatDll
Partial Friend Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaving the KOT value box drops the lime focus colour and normalises whatever was typed into
    ''' a decimal string.
    ''' </summary>
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
        ' Val reads only the leading numeric part, so "12.5abc" becomes 12.5 and shows "12.50",
        ' and text with no leading number shows "0.00". The trailing # digits keep up to four more
        ' decimals, so 1.2345678 shows "1.234568".
        Text11.Text = Format(Val(Text11.Text), "########0.00####")
    End Sub

    ''' <summary>
    ''' Bound to MouseHover, not MouseMove, so the tooltip is set again each time the pointer rests
    ''' on the box. The other hover handlers below follow the same pattern with their own text.
    ''' </summary>
    Private Sub Text11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter K.O.T Value."
        Me.ToolTip1.SetToolTip(Text11, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    ''' <summary>
    ''' Double-clicking the company box always opens the company picker, whatever is already typed,
    ''' and then re-checks the box against the party table.
    ''' </summary>
    Private Sub Text12_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.DoubleClick
        ' Any error jumps to DiaERR1, whose Resume Next carries on with the following statement,
        ' so a failed picker call still reaches the validation step.
        On Error GoTo DiaERR1
        Dim strin As String
        Dim strWid As String
        Dim strAlign As String
        Dim stroqry As String

        ' Headings are comma-separated and line up one-to-one with the six widths in strWid and
        ' the six columns selected by the query.
        strin = "PCODE,COMPANY NAME,ADDRESS1,ADDRESS2,CITY,STATE"
        strWid = "1000,2200,1200,1200,1200,1200"
        strAlign = "1,1,1,1,1"

        ' Only parties whose accounttype is 2 are offered, sorted by name.
        stroqry = "Select PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 2 order By PNAME"

        Call Sk_MultiColSelectionWindow(Text12, stroqry, G_Con, Text13, strin, strWid, strAlign, 1, 0, Nothing, "LIST Of COMPANY", 0, 1, stroqry, 0, Nothing, "^w", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        ' Text12 is checked against pcode in the party table, with pname as the name column.
        ' Text14 is the box that Validating clears when Text12 is blank.
        SK_Strvalidate(Text12, Text14, "pcode", "pname", "party", G_Con, "")

        strin = Nothing
        strWid = Nothing
        strAlign = Nothing
        stroqry = Nothing

        Exit Sub
DiaERR1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Lime marks the focused box. Leave puts back the pale yellow resting colour.
    ''' </summary>
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        Text12.BackColor = System.Drawing.Color.Lime
        Exit Sub

    End Sub

    ''' <summary>
    ''' Escape leaves the company box and moves straight to Command2 instead of following the normal
    ''' field order.
    ''' </summary>
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter opens the picker only when the company code is blank or not found. An already
    ''' valid code is handed to KeyF.
    ''' </summary>
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error GoTo Err_Renamed

        Dim strin As String
        Dim strWid As String
        Dim strAlign As String
        Dim stroqry As String

        ' Keys.Enter has the value 13, which is the carriage-return character that KeyPress
        ' delivers for the Enter key.
        If Asc(eventArgs.KeyChar) = Keys.Enter Then

            Dim zedt = (Text12.Text.Trim = "")
            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the box is blank.
            If zedt Or Not (SK_Strvalidate(Text12, Text14, "pcode", "pname", "party", G_Con, "")) Then
                strin = "PCODE,COMPANY NAME,ADDRESS1,ADDRESS2,CITY,STATE"
                strWid = "1000,2200,1200,1200,1200,1200"
                strAlign = "1,1,1,1,1"

                stroqry = "Select PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 2 order By PNAME"

                Call Sk_MultiColSelectionWindow(Text12, stroqry, G_Con, Text13, strin, strWid, strAlign, 1, 0, Nothing, "LIST Of COMPANY", 0, 1, stroqry, 0, Nothing, "^w", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")


                ' The check is repeated after the picker so that the name box matches whatever
                ' code the picker left in Text12.
                Call SK_Strvalidate(Text12, Text14, "pcode", "pname", "party", G_Con, "")

            Else
                ' Only a code that already passed validation reaches KeyF.
                Call KeyF(eventArgs)
            End If
        End If

        strin = Nothing
        strWid = Nothing
        strAlign = Nothing
        stroqry = Nothing

        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        ' FromOle reads &HC0FFFF as blue C0, green FF and red FF, which gives a pale yellow. This
        ' is the resting colour shared by the lookup boxes.
        Text12.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text12_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Select Company Name."
        Me.ToolTip1.SetToolTip(Text12, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    ''' <summary>
    ''' Runs before focus leaves the company box. A blank entry is allowed, but a non-blank code
    ''' that does not validate keeps focus in the box.
    ''' </summary>
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        Dim sName As String
        sName = Text12.Text

        ' Clearing the company code also clears the company name box, so no stale name stays
        ' shown.
        If sName = "" Then
            Text14.Text = ""
        Else
            If Not SK_Strvalidate(Text12, Text14, "pcode", "pname", "party", G_Con, "") Then
                MsgBox("Invalid Entry.")
                ' Setting Cancel holds focus in Text12 until a valid code is entered or the box is
                ' emptied.
                eventArgs.Cancel = True

            End If
        End If


        eventArgs.Cancel = eventArgs.Cancel
        sName = Nothing
    End Sub

    ''' <summary>
    ''' Double-clicking the group box lists group names and numbers from the group table.
    ''' </summary>
    Private Sub Text13_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.DoubleClick
        On Error Resume Next

        Dim strin As String
        Dim stroqry As String

        strin = "GROUP NAME,GROUP NO"

        ' The table name is bracketed because GROUP is a reserved word in SQL.
        stroqry = "Select groupname,gno from [group] order by groupname"

        Call Sk_Selectionwindow(Text13, stroqry, "GROUP LIST", G_Con, Text13, 0)

        strin = Nothing
        stroqry = Nothing
    End Sub

    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter


        Text13.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next

        Dim strin As String
        Dim stroqry As String

        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            strin = "GROUP NAME,GROUP NO"

            stroqry = "Select groupname,gno from [group] order by groupname"

            Call Sk_Selectionwindow(Text13, stroqry, "GROUP LIST", G_Con, Check12, 0)

        End If
        ' A zero character is marked handled so the text box does not insert it.
        If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True

        strin = Nothing
        stroqry = Nothing
    End Sub

    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        Text13.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text13_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Select Group Name."
        Me.ToolTip1.SetToolTip(Text13, ToolTipstring)
        ToolTipstring = Nothing

    End Sub

    ''' <summary>
    ''' Supplier lookup: same party filter as the company box, plus each party's account group name.
    ''' </summary>
    Private Sub Text16_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.DoubleClick
        On Error GoTo DiaERR1
        Dim strin As String
        Dim strWid As String
        Dim strAlign As String
        Dim stroqry As String

        strin = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        strWid = "1000,3000,3000,3000,2000,2000,2000"
        strAlign = "1,1,1,1,1,1,1"

        ' The LEFT JOIN keeps parties that have no matching groupaccount row. For those parties
        ' the GROUP UNDER column comes back empty.
        stroqry = "Select party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount On party.accounttype = groupaccount.groupaccno Where party.accounttype = (2)  Order By party.pname"


        Call Sk_MultiColSelectionWindow(Text16, stroqry, G_Con, Text16, strin, strWid, strAlign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        ' Text17 is paired with Text16 as the supplier name box in every check on this field.
        SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "")

        strin = Nothing
        stroqry = Nothing

        strAlign = Nothing
        strWid = Nothing
        Exit Sub
DiaERR1:
        Resume Next
    End Sub

    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        Text16.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    ''' <summary>
    ''' Enter on the supplier box opens the picker when the code is blank or unknown. List2 is
    ''' filled only once a valid supplier code is present.
    ''' </summary>
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error GoTo Err_Renamed

        Dim strin As String
        Dim strWid As String
        Dim strAlign As String
        Dim stroqry As String


        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            Dim zedt = (Text16.Text.Trim = "")
            If zedt Or Not (SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "")) Then


                strin = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                strWid = "1000,3000,3000,3000,2000,2000,2000"
                strAlign = "1,1,1,1,1,1,1"

                stroqry = "Select party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount On party.accounttype = groupaccount.groupaccno Where party.accounttype = (2) Order By party.pname"

                Call Sk_MultiColSelectionWindow(Text16, stroqry, G_Con, Text16, strin, strWid, strAlign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")


                ' If the picker is closed without a valid pick, List2 stays as it was.
                If SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "") Then
                    Call SK_FillPPlanSplList(List2, Text16, Text17, "Please Enter Supplier Name ???")
                End If
            Else
                ' A code that already validated goes straight to filling List2. The message text
                ' is passed to SK_FillPPlanSplList along with the list and both supplier boxes.
                Call SK_FillPPlanSplList(List2, Text16, Text17, "Please Enter Supplier Name ???")
            End If
        End If
        If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True

        strin = Nothing
        stroqry = Nothing

        strAlign = Nothing
        strWid = Nothing

        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
        Text16.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text16_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.MouseMove
        On Error Resume Next


    End Sub

    ''' <summary>
    ''' The picker offers 11 fixed rate-type names from a comma-separated string rather than a
    ''' query. This list includes SALERATE, which the Text2 list omits.
    ''' </summary>
    Private Sub Text18_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.DoubleClick
        On Error Resume Next
        Dim stroqry As String
        stroqry = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR,SALERATE"
        Call Sk_SelectionwindowTx(Text18, stroqry, "MOP LIST", Text19)
        stroqry = Nothing
    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.Lime
        ' Selecting all on entry lets the first keystroke replace the current rate type.
        Text18.SelectAll()
    End Sub

    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error GoTo Err_Renamed

        ' Lowercase ASCII letters (codes 97 to 122) are turned to uppercase as typed, so entries
        ' match the uppercase option names.
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper

        Dim stroqry As String
        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            Dim zedt = (Text18.Text.Trim = "")

            ' A blank or unrecognised rate type opens the option list. A recognised one is passed
            ' on to KeyF.
            If zedt Or Not (Sk_RateTypeValidate(Text18)) Then
                stroqry = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR,SALERATE"
                Call Sk_SelectionwindowTx(Text18, stroqry, "MOP LIST", Text19)
            Else
                Call KeyF(eventArgs)
            End If
        End If

        ' A zero character is swallowed here as well.
        If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True

        stroqry = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
        On Error Resume Next
        Text18.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text18_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter Mrp Rate Type."
        Me.ToolTip1.SetToolTip(Text18, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.Lime
        Text19.SelectAll()
    End Sub

    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' KeyF sees the raw key first. Only after that is the character replaced by the filtered one
    ''' from KeyValidatePurPlanRatecal.
    ''' </summary>
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' Chr maps the returned code through the ANSI code page, whereas the percent boxes use
        ' ChrW.
        eventArgs.KeyChar = Chr(KeyValidatePurPlanRatecal(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        ' The sign box returns to white rather than to the pale yellow used by the lookup boxes.
        Text19.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text19_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter Mrp Rate +/-Sine."
        Me.ToolTip1.SetToolTip(Text19, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    ''' <summary>
    ''' Sale rate types: the same names as the Text18 list without SALERATE, 10 entries in all.
    ''' </summary>
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim stroqry As String
        stroqry = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR"
        Call Sk_SelectionwindowTx(Text2, stroqry, "MOP LIST", Text3)
        stroqry = Nothing
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.Lime
        Text2.SelectAll()
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error GoTo Err_Renamed

        ' The sale rate-type box gets the same uppercase conversion as Text18.
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper

        Dim stroqry As String
        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            Dim zedt = (Text2.Text.Trim = "")

            ' This is the same blank-or-invalid test as Text18. Unlike Text18, no zero-character
            ' check follows here.
            If zedt Or Not (Sk_RateTypeValidate(Text2)) Then
                stroqry = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR"
                Call Sk_SelectionwindowTx(Text2, stroqry, "MOP LIST", Text3)
            Else
                Call KeyF(eventArgs)
            End If
        End If

        stroqry = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter Sale Rate Type."
        Me.ToolTip1.SetToolTip(Text2, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.Lime
        Text20.SelectAll()
    End Sub

    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' The key reaches KeyF before the character is replaced through KeyValidate.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.White
        ' Leaving the box rounds to exactly two decimals, so "12.5" becomes "12.50" and a blank
        ' box becomes "0.00".
        Text20.Text = Format(Val(Text20.Text), "########0.00")
    End Sub

    Private Sub Text20_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter Mrp Rate Percent(%) Sine."
        Me.ToolTip1.SetToolTip(Text20, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    ''' <summary>
    ''' Offers 22 fixed purchase-item field names from a comma-separated string. Text24 is passed as
    ''' both the target and the fourth argument.
    ''' </summary>
    Private Sub Text24_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.DoubleClick
        On Error Resume Next
        Dim stroqry As String
        stroqry = "BATCH NO,MRP,PURCHASE RATE,QUANTITY,FREE,DISCOUNTPER,DISCOUNT2,EXP Date,TAXPLAN,EXCISE,CSTSUFF,INSTRATE,TRADERATE,SALERATE,RPL,False SCHEME,AMOUNT,FEXCISE,SDIS,KOTMASTER,KOT,MFG Date"
        Call Sk_SelectionwindowTx(Text24, stroqry, "LIST Of PUR-ITEMS", Text24)
        stroqry = Nothing
    End Sub

    Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
        On Error Resume Next
        Text24.BackColor = System.Drawing.Color.Lime
        Text24.SelectAll()
    End Sub

    Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
        On Error Resume Next

        ' Ctrl+A or F9 jumps to List1 with its first row selected, but only when List1 has items,
        ' since selecting index 0 in an empty list would fail.
        If (eventArgs.Control And (eventArgs.KeyCode = Keys.A)) Or (eventArgs.KeyCode = Keys.F9) Then
            If List1.Items.Count > 0 Then
                List1.SelectedIndex = 0
                List1.Focus()
            End If
        End If


        ' Keyb runs after the jump check, so it sees every key, including Ctrl+A and F9.
        Call Keyb(eventArgs)

        ' Escape sends focus back to the KOT value box.
        If eventArgs.KeyCode = Keys.Escape Then
            Text11.Focus()
        End If
    End Sub

    Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error GoTo Err_Renamed

        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper

        Dim stroqry As String
        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            ' A blank or unrecognised field name opens the picker. A valid one is added to List1
            ' through SK_FillPurItemPosList.
            If (Text24.Text.Trim = "") Or Not (Sk_PurItemValidate(Text24)) Then
                stroqry = "BATCH NO,MRP,PURCHASE RATE,QUANTITY,FREE,DISCOUNTPER,DISCOUNT2,EXP Date,TAXPLAN,EXCISE,CSTSUFF,INSTRATE,TRADERATE,SALERATE,RPL,False SCHEME,AMOUNT,FEXCISE,SDIS,KOTMASTER,KOT,MFG Date"
                Call Sk_SelectionwindowTx(Text24, stroqry, "LIST Of PUR-ITEMS", Text24)

                ' Text set by the picker does not raise KeyPress, so it is uppercased here to
                ' match what typed input would give.
                Text24.Text = Text24.Text.ToUpper
            Else
                Call SK_FillPurItemPosList(List1, Text24, "Please Enter Purchase-Item Name ???")
            End If
        End If

        stroqry = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    Private Sub Text24_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
        Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text24_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Select List Of Pur Items."
        Me.ToolTip1.SetToolTip(Text24, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    ''' <summary>
    ''' Sk_PurItemValidate alone decides whether focus may leave the box. Unlike the company box, a
    ''' blank entry is not exempt here.
    ''' </summary>
    Private Sub Text24_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text24.Validating
        On Error Resume Next

        If Not (Sk_PurItemValidate(Text24)) Then
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.Lime
        ' Unlike the other boxes, the selection is done by TextSelect, which is given the control
        ' that now has focus.
        TextSelect(Me.ActiveControl)
    End Sub

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' This uses the same character filter as the MRP sign box Text19, so both sign fields
        ' accept the same keys.
        eventArgs.KeyChar = Chr(KeyValidatePurPlanRatecal(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        Text3.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter Sale Rate +/- Sine."
        Me.ToolTip1.SetToolTip(Text3, ToolTipstring)
        ToolTipstring = Nothing
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.Lime
        Text4.SelectAll()
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
        ' Uses the same two-decimal normalisation as Text20, so "7" is shown as "7.00".
        Text4.Text = Format(Val(Text4.Text), "########0.00")
    End Sub

    Private Sub Text4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.MouseHover
        On Error Resume Next
        Dim ToolTipstring As String
        ToolTipstring = String.Empty
        ToolTipstring = "Please Enter Sale Rate Percent(%) Sine."
        Me.ToolTip1.SetToolTip(Text4, ToolTipstring)
        ToolTipstring = Nothing
    End Sub
End Class
