' Event handlers on Form331 that let the user pick a district, look up an unpaid invoice for it,
' and edit a remarks box and two amount boxes. The district goes in through Text40, either by
' double-click or Command6. Its number ends up in Text41, which resets to "0" whenever Text40 is
' blanked. The Text12 handlers read that number, the transaction kind in Text11 and the optional
' filter in Text9/Text10, build a query and pass it to Sk_MultiColSelectionWindow with a fixed
' six-column layout. So a district should be chosen before Text12 is used, or the invoice lookup
' runs with district 0.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Threading.Thread
Imports System.Globalization
Imports DateFormatDll
Partial Friend Class Form331
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Text40_DoubleClick can also handle its Click, which opens the
    ''' district picker from a button.
    ''' </summary>
    Public WithEvents Command6 As System.Windows.Forms.Button

    ''' <summary>
    ''' When the invoice box gets focus, opens the unpaid-invoice picker once per showinvno cycle.
    ''' It uses the same query and layout that the Enter key builds in Text12_KeyPress.
    ''' </summary>
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error GoTo aftererror
        Dim dbinvoice As String = String.Empty
        Dim districtno As Integer
        Dim sgsuserid As String
        Dim tvno As String = String.Empty
        Dim party As String = String.Empty
        Text12.SelectAll()
        ' The method does not return after this message, so the lookup below still runs with
        ' whatever district number Text41 holds at that moment.
        If Text40.Text = "" Then
            MsgBox("Please Select Hqtr.")
            Text40.Focus()
        End If
        ' Val reads the leading number of Text41, so "7" gives 7 and a blank or non-numeric box
        ' gives 0. In the query this becomes "Where party.partydistrict =7".
        districtno = Val(Text41.Text)
        sgsuserid = Text9.Text

        Dim whrsman As String = String.Empty
        Dim Tpartychk As String = String.Empty

        ' Every recognised kind resolves to the party table alias. Any other Text11 value leaves
        ' Tpartychk empty, but in that case no query below is built either.
        If Text11.Text.Trim = "Distribution" Then
            Tpartychk = "party"
        ElseIf Text11.Text.Trim = "Transfer Out" Then
            Tpartychk = "party"
        ElseIf Trim(Text11.Text) = "Opening" Then
            Tpartychk = "party"
        End If

        whrsman = ""
        ' The Msrno filter is added only when Text9 has text. The value comes from Text10, not
        ' Text9: Text10 "12" gives " and party.Msrno=12 ", and a non-numeric Text10 gives Msrno=0.
        ' InvariantCulture keeps the number free of culture-specific separators.
        If Text9.Text.Trim <> "" Then
            whrsman = " and " & Tpartychk & ".Msrno=" & Val(Text10.Text.Trim).ToString(CultureInfo.InvariantCulture) & " "
        End If
        Dim invfilter As String = String.Empty
        Dim vFldName As String = String.Empty
        Dim vFldWidth As String = String.Empty
        Dim pvFldToBeDisplay As String = String.Empty
        ' The flag is set before the picker opens, so later Enter events on Text12 skip this block
        ' while showinvno stays True.
        If showinvno = False Then
            showinvno = True

            If Text11.Text.Trim = "Distribution" Then
                ' Lists sale rows whose paid amount is still below gross, oldest date first and
                ' then by invoice number. The LEFT JOINs keep the party name and district name
                ' alongside each row.
                dbinvoice = "SELECT sale.invno, sale.invdate, party.pname, format(sale.gross,'#########0.00'), format(sale.paid,'#########0.00'),district.districtname FROM (sale LEFT JOIN party ON sale.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno Where party.partydistrict =" & districtno.ToString().Trim & whrsman & " and sale.paid<sale.gross  ORDER BY sale.invdate, sale.invno"

                vFldName = ""
                vFldWidth = ""
                pvFldToBeDisplay = ""
                ' The three strings are comma lists matched by position: six captions, six widths
                ' and six display codes, in the same order as the selected columns.
                vFldName = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
                vFldWidth = "1200,1200,3000,1200,1200,2500"
                pvFldToBeDisplay = "1,1,1,7,7,1"
                ' The picker is tied to Text12 as its target box and to Text6 as a further
                ' control. It uses the shared connection pms.G_Con and shows the caption
                ' "InvoiceNo Details".
                Sk_MultiColSelectionWindow(Text12, dbinvoice, pms.G_Con, Text6, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ElseIf Text11.Text.Trim = "Transfer Out" Then

                ' Same shape as the sale query, but over transferout, so both kinds show identical
                ' columns and ordering.
                dbinvoice = "SELECT transferout.invno, transferout.invdate, party.pname, format(transferout.gross,'#########0.00'), format(transferout.paid,'#########0.00'),district.districtname FROM (transferout LEFT JOIN party ON transferout.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno Where party.partydistrict =" & districtno.ToString().Trim & whrsman & " and transferout.paid<transferout.gross  ORDER BY transferout.invdate, transferout.invno"

                vFldName = ""
                vFldWidth = ""
                pvFldToBeDisplay = ""
                vFldName = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
                vFldWidth = "1200,1200,3000,1200,1200,2500"
                pvFldToBeDisplay = "1,1,1,7,7,1"
                Sk_MultiColSelectionWindow(Text12, dbinvoice, pms.G_Con, Text6, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ElseIf Text11.Text.Trim = "Opening" Then
                ' Opening rows are read from openingbalance, with dramount aliased as gross. The
                ' filter is fixed to partydistrict=0 and type 'Distribution', and neither the
                ' district number nor the Msrno filter is used here.
                dbinvoice = "SELECT openingbalance.no1, openingbalance.date, party.pname, format(openingbalance.dramount,'#########0.00') AS gross, format(openingbalance.paid,'#########0.00') FROM (openingbalance LEFT JOIN party ON openingbalance.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno WHERE party.partydistrict=0 and openingbalance.paid<openingbalance.dramount and type='Distribution'ORDER BY openingbalance.date, openingbalance.no1"
                vFldName = ""
                vFldWidth = ""
                pvFldToBeDisplay = ""
                vFldName = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
                vFldWidth = "1200,1200,3000,1200,1200,2500"
                pvFldToBeDisplay = "1,1,1,7,7,1"
                Sk_MultiColSelectionWindow(Text12, dbinvoice, pms.G_Con, Text6, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            End If
        End If
        ' Clearing the locals has no effect on the picker. Assigning Nothing to the Integer
        ' districtno simply sets it to 0.
        tvno = Nothing
        dbinvoice = Nothing
        districtno = Nothing
        party = Nothing
        invfilter = Nothing
        vFldName = Nothing
        vFldWidth = Nothing
        pvFldToBeDisplay = Nothing
        whrsman = Nothing
        Tpartychk = Nothing
        Exit Sub
' Any runtime error resumes at the statement after the failing one, so an error in building the
' lookup or in the call does not halt the rest of the handler.
aftererror:
        Resume Next
    End Sub
    ''' <summary>
    ''' Arrow and navigation keys on the invoice box go through the shared Keyb routine.
    ''' </summary>
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' On Enter, reopens the invoice picker when the typed number is blank or fails validation. A
    ''' number that passes moves on through KeyF.
    ''' </summary>
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error GoTo aftererror
        Dim dbinvoice As String = String.Empty
        Dim districtno As Integer
        Dim sgsuserid As String
        Dim tvno As String = String.Empty
        Dim party As String = String.Empty
        If Text40.Text = "" Then
            MsgBox("Please Select Hqtr.")
            Text40.Focus()
        End If
        districtno = Val(Text41.Text)
        sgsuserid = Text9.Text


        Dim whrsman As String = String.Empty
        Dim Tpartychk As String = String.Empty

        If Text11.Text.Trim = "Distribution" Then
            Tpartychk = "party"
        ElseIf Text11.Text.Trim = "Transfer Out" Then
            Tpartychk = "party"
        ElseIf Text11.Text.Trim = "Opening" Then
            Tpartychk = "party"
        End If

        whrsman = ""
        If Text9.Text.Trim <> "" Then
            whrsman = " and " & Tpartychk & ".Msrno=" & Val(Text10.Text.Trim).ToString(CultureInfo.InvariantCulture) & " "
        End If

        Dim invfilter As String = String.Empty
        Dim vFldName As String = String.Empty
        Dim vFldWidth As String = String.Empty
        Dim pvFldToBeDisplay As String = String.Empty

        ' Only the Enter key (character 13) triggers lookup or validation. Other keys fall through
        ' to the round-trip at the end unchanged.
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The typed number is checked by SK_Strvalidate against the invno column of the sale
            ' table, with Text13 as its companion box, whatever kind Text11 selects. Because Or
            ' evaluates both sides, the check runs even when Text12 is blank.
            If (Text12.Text.Trim = "") Or (Not SK_Strvalidate(Text12, Text13, "invno", "invno", "sale", pms.G_Con, "")) Then
                If Text11.Text.Trim = "Distribution" Then
                    dbinvoice = "SELECT sale.invno, sale.invdate, party.pname, format(sale.gross,'#########0.00'), format(sale.paid,'#########0.00'),district.districtname FROM (sale LEFT JOIN party ON sale.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno Where party.partydistrict =" & districtno.ToString().Trim & whrsman & " and sale.paid<sale.gross  ORDER BY sale.invdate, sale.invno"

                    vFldName = ""
                    vFldWidth = ""
                    pvFldToBeDisplay = ""
                    vFldName = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
                    vFldWidth = "1200,1200,3000,1200,1200,2500"
                    pvFldToBeDisplay = "1,1,1,7,7,1"
                    Sk_MultiColSelectionWindow(Text12, dbinvoice, pms.G_Con, Text6, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ElseIf Text11.Text.Trim = "Transfer Out" Then

                    dbinvoice = "SELECT transferout.invno, transferout.invdate, party.pname, format(transferout.gross,'#########0.00'), format(transferout.paid,'#########0.00'),district.districtname FROM (transferout LEFT JOIN party ON transferout.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno Where party.partydistrict =" & districtno.ToString().Trim & whrsman & " and transferout.paid<transferout.gross  ORDER BY transferout.invdate, transferout.invno"

                    vFldName = ""
                    vFldWidth = ""
                    pvFldToBeDisplay = ""
                    vFldName = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
                    vFldWidth = "1200,1200,3000,1200,1200,2500"
                    pvFldToBeDisplay = "1,1,1,7,7,1"
                    Sk_MultiColSelectionWindow(Text12, dbinvoice, pms.G_Con, Text6, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ElseIf Text11.Text.Trim = "Opening" Then
                    dbinvoice = "SELECT openingbalance.no1, openingbalance.date, party.pname, format(openingbalance.dramount,'#########0.00') AS gross, format(openingbalance.paid,'#########0.00') FROM (openingbalance LEFT JOIN party ON openingbalance.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno WHERE party.partydistrict=0 and openingbalance.paid<openingbalance.dramount and type='Distribution'ORDER BY openingbalance.date, openingbalance.no1"

                    vFldName = ""
                    vFldWidth = ""
                    pvFldToBeDisplay = ""
                    vFldName = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
                    vFldWidth = "1200,1200,3000,1200,1200,2500"
                    pvFldToBeDisplay = "1,1,1,7,7,1"
                    Sk_MultiColSelectionWindow(Text12, dbinvoice, pms.G_Con, Text6, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                End If
            Else
                ' Passing validation hands the key to KeyF, which gets the same treatment as the
                ' amount boxes.
                Call KeyF(eventArgs)
            End If
        End If
        ' Chr of Asc writes the key back as it now stands, including any change KeyF made to it.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        tvno = Nothing
        dbinvoice = Nothing
        districtno = Nothing
        party = Nothing
        invfilter = Nothing
        vFldName = Nothing
        vFldWidth = Nothing
        pvFldToBeDisplay = Nothing
        whrsman = Nothing
        Tpartychk = Nothing
        Exit Sub
aftererror:
        Resume Next
    End Sub
    ''' <summary>
    ''' On leaving, the invoice box takes back its fixed OLE colour in place of the focus colour.
    ''' </summary>
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub
    ''' <summary>
    ''' The remarks box highlights itself and picks its length limit and caret position from the
    ''' module-level multiline setting.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        ' This local shadows the module-level setting of the same name. The qualified name below
        ' reads the module value, and the assignments here never change it.
        Dim RkCheckRemarksMultiline As Integer
        Text2.BackColor = System.Drawing.Color.Lime
        ' In multiline mode (setting 1), MaxLength 0 replaces the 80-character cap used otherwise,
        ' and the caret starts at the top. In single-line mode the caret goes to the end of the
        ' existing text.
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
            Text2.MaxLength = 0
            RkCheckRemarksMultiline = 0
            Text2.SelectionStart = 0
        Else
            Text2.MaxLength = 80
            Text2.SelectionStart = Text2.Text.Length
        End If
        RkCheckRemarksMultiline = 0
    End Sub


    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then Command1.Focus()
        ' KeyCode holds no modifier bits, so the plain F2 test already matches Shift, Ctrl and Alt
        ' with F2. Insert and Ctrl+D are also sent to GetNMaster with the form and the remarks
        ' box.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) _
            Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text2)
        End If

        ' Shift+F2 has just been passed to GetNMaster above, and it also calls SK_GetNarration_PMS
        ' with "commtt1", the caption "Remarks" and the length of the current selection.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            Call SK_GetNarration_PMS("commtt1", "Remarks", Text2, Len(Text2.SelectedText), 0)
        End If

    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Lowercase letters are shifted by 32 to uppercase, so 'b' (98) becomes 'B' (66). Other
        ' characters, including accented ones, are left alone.
        If (Asc(eventArgs.KeyChar) >= Asc("a")) And (Asc(eventArgs.KeyChar) <= Asc("z")) Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        ' An apostrophe is turned into Chr(0), so it is never inserted into the remarks text.
        If Asc(eventArgs.KeyChar) = Asc("'") Then eventArgs.KeyChar = Chr(0)
        Dim i, cntreturn As Integer
        ' In multiline mode, any key other than Enter (13) zeros the Enter counter, and Enter adds
        ' one to it. The counter is a local, so it starts at 0 on each key press.
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
            If (Asc(eventArgs.KeyChar) <= 12) Or (Asc(eventArgs.KeyChar) >= 14) Then
                cntreturn = 0
            ElseIf Asc(eventArgs.KeyChar) = 13 Then
                cntreturn = cntreturn + 1
                ' When the count reaches 3, the key is replaced with a backspace (Chr(8)) and
                ' focus moves to Command1.
                If cntreturn = 3 Then
                    i = 10
                    Do
                        eventArgs.KeyChar = Chr(8)
                        i = i - 1
                    Loop While i >= 1
                    Command1.Focus()
                End If
            End If
        Else
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        i = Nothing
        cntreturn = Nothing

    End Sub
    ''' <summary>
    ''' Restores the white background. In single-line mode it trims surrounding spaces, while
    ''' multiline text keeps its spacing and only the caret is moved to the start.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next

        Text2.BackColor = System.Drawing.Color.White

        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
            Text2.SelectionStart = 0
        Else
            Text2.Text = Text2.Text.Trim
        End If
    End Sub
    ''' <summary>
    ''' A right-click on the remarks box in multiline mode sets up a font dialog with MS Sans Serif,
    ''' size 12, not bold, and effects shown.
    ''' </summary>
    Private Sub Text2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseDown
        Dim CDialog1_Font As Object = Nothing
        Dim CDialog1 As Object = Nothing
        On Error GoTo aftererror
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                With CDialog1_Font
                    .CancelError = True
                    .Flags = CDialog1.FontsConstants.cdlCFBoth
                    .FontMustExist = True
                    .ShowEffects = True
                    .Font = VB6.FontChangeName(.Font, "MS Sans Serif")
                    .Font = VB6.FontChangeBold(.Font, False)
                    .Font = VB6.FontChangeSize(.Font, 12)
                    .ShowDialog()
                    ' The chosen name, size, style flags and colour are copied onto the selected
                    ' text, but only when Err.Number reads 0 after the dialog.
                    If Err.Number = 0 Then
                        Text2.SelectionFont = VB6.FontChangeName(Text2.SelectionFont, .Font.Name)
                        Text2.SelectionFont = VB6.FontChangeSize(Text2.SelectionFont, .Font.Size)
                        Text2.Font = VB6.FontChangeBold(Text2.SelectionFont, .Font.Bold)
                        Text2.SelectionFont = VB6.FontChangeItalic(Text2.SelectionFont, .Font.Italic)
                        Text2.SelectionFont = VB6.FontChangeUnderline(Text2.SelectionFont, .Font.Underline)
                        Text2.SelectionFont = VB6.FontChangeStrikeout(Text2.SelectionFont, .Font.Strikeout)
                        Text2.SelectionColor = .Color
                    End If
                End With
            End If
        End If
        CDialog1_Font = Nothing
        CDialog1 = Nothing
        Exit Sub
' Errors anywhere in the dialog setup resume at the next statement instead of ending the handler.
aftererror:
        Resume Next
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime


    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Typed characters go through KeyF, and the result is written back by the Chr/Asc round-trip.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' A non-numeric entry is refused only when it has text, so a blank box passes and stays blank.
    ''' Negative numbers are refused. Anything else is rewritten with two decimals, so "12.5"
    ''' becomes "12.50" and "7" becomes "7.00".
    ''' </summary>
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        If Not IsNumeric(Text3.Text) Then
            If Text3.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            If Val(Text3.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text3.Text = Format(Val(Text3.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Same rule as Text3: blank is allowed, non-numeric or negative input keeps focus, and valid
    ''' input is reformatted to two decimals, so "0.456" becomes "0.46".
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If Not IsNumeric(Text4.Text) Then
            If Text4.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            If Val(Text4.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text4.Text = Format(Val(Text4.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    ''' <summary>
    ''' The Command6 button is a tab stop only while no district is entered, so Tab reaches the
    ''' picker button only when it is needed.
    ''' </summary>
    Private Sub Text40_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.TextChanged
        On Error Resume Next
        If Text40.Text.Trim = "" Then
            Command6.TabStop = True
        Else
            Command6.TabStop = False
        End If

        ' Blanking the district resets Text41 to "0", so the Text12 queries then filter on
        ' partydistrict =0.
        If Text40.Text.Trim = "" Then
            Text41.Text = "0"
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking Text40 or clicking Command6 opens the district list sorted by name, with two
    ''' columns. Text40 is the target box and Text9 is passed as a further control.
    ''' </summary>
    Private Sub Text40_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.DoubleClick, Command6.Click

        On Error GoTo aftererror
        Dim dbid As String = String.Empty
        Dim vFldName As String = String.Empty
        Dim vFldWidth As String = String.Empty
        Dim pvFldToBeDisplay As String = String.Empty
        vFldName = ""
        vFldWidth = ""
        pvFldToBeDisplay = ""
        vFldName = "DIST NO,DISTRICT NAME"
        vFldWidth = "1000,3000"
        pvFldToBeDisplay = "1,1"
        dbid = "Select districtno,districtname From district Order By districtname"
        Sk_MultiColSelectionWindow(Text40, dbid, pms.G_Con, Text9, vFldName, vFldWidth, pvFldToBeDisplay, 1, 0, Nothing, "District Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' After the picker closes, SK_Strvalidate checks Text40 against the district table on the
        ' districtno and districtname columns, with Text41 as its companion box. Text41 is the box
        ' the invoice handlers read as the district number.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text40, Text41, "districtno", "districtname", "district", pms.G_Con, "")
        dbid = Nothing
        vFldName = Nothing
        vFldWidth = Nothing
        pvFldToBeDisplay = Nothing
        Exit Sub
' Errors from the picker or the validation resume at the next statement, so the locals are still
' cleared.
aftererror:
        Resume Next
    End Sub
    ''' <summary>
    ''' Navigation keys on the district box use the same Keyb routine as the other boxes.
    ''' </summary>
    Private Sub Text40_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text40.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
End Class
