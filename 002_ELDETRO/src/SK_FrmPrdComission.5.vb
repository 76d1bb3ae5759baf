' Drives the keyboard, focus and validation events of a commission-scheme entry window. Boxes turn
' lime on entry and change colour again on leave. Enter moves focus along the chain txtfromamt,
' txttoAmt, txtCommperQty, txtfrmqty, txtToqty and then Command4. Leaving an amount or quantity
' box rewrites its text with two decimals. The salesman box (Text23) and the salesman-group box
' (Text24) open database pick lists from the party and groupaccount tables. Saving, grid filling,
' deleting and preparing the form are left to routines these handlers only call, and Load runs
' Sk_PrepareCommissionform before any input.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Partial Friend Class SK_FrmPrdComission
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only the FormClosing handler touches this flag, setting it to False; none of these handlers
    ''' reads it.
    ''' </summary>
    Dim cdm As Boolean
    ''' <summary>
    ''' Set to "0" whenever Text24 gets text, and passed to SK_Strvalidate as the second box beside
    ''' Text24 for the group code and name lookups.
    ''' </summary>
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents txttoAmt As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The Add button, and the end of the Enter chain: pressing Enter in txtToqty moves focus here.
    ''' </summary>
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents txtToqty As System.Windows.Forms.TextBox
    Public WithEvents txtfrmqty As System.Windows.Forms.TextBox
    Public WithEvents txtCommperQty As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Handles the multi-salesman picker. On Enter with at least one usable date, it shows a
    ''' multi-select list of names when Text23 is blank or Text27 fails the party check. It puts the
    ''' chosen comma-separated names into Text27 and replaces Text23 with their count. Text23 then
    ''' holds a number, not names, so the later check must run on Text27.
    ''' </summary>
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error GoTo L1
        Dim FLAG As Object
        Dim STR As String = String.Empty
        Dim str1 As String = String.Empty
        ' Codes 97 to 122 are a to z, so typed lowercase letters arrive in the box as capitals.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The And means the key goes to KeyF only when both MaskEdBox6 and MaskEdBox7 fail
            ' IsDate. If either holds a date, the picker branch below runs.
            If Not IsDate(MaskEdBox6.Text) And Not IsDate(MaskEdBox7.Text) Then
                Call DateFormatDllClass1_definst.KeyF(eventArgs)
            Else
                If Text23.Text.Trim = "" Or Not Sk_ModSelection.SK_MultiStrvalidate(Text27, Text26, "pcode", "pname", "party", G_Con) Then
                    ' Builds a subquery of salesmen whose commission period, Fromdate to Todate,
                    ' contains both the from date and the to date. The dates are written as
                    ' #MM/dd/yyyy# literals.
                    str1 = "SELECT Commission.salesman FROM Commission WHERE   (#" & Format(MaskEdBox6.Text, "MM/dd/yyyy") & "# between Commission.Fromdate  and  Commission.Todate) and (#" & Format(MaskEdBox7.Text, "MM/dd/yyyy") & "# between  Commission.Fromdate  and  Commission.Todate)"
                    ' Lists account type 30 parties, excluding pcodes from the subquery. Val makes
                    ' pcode compare as a number against the salesman values.
                    STR = "Select pname As B From party Where  val(pcode) not in (" & str1 & ") and Val(accounttype)  In ('30') Order By pname"
                    Call Sk_ModSelection.Sk_MultiSelectionwindow(Text23, STR, "EMPLOYEE LIST", G_Con, Text23, Nothing)
                    Call Sk_ModSelection.SK_MultiStrvalidate(Text23, Text26, "pcode", "pname", "party", G_Con)
                    Text27.Text = Text23.Text
                    ' Example: the selection "RAM,SHAM,MOHAN" splits into three elements, UBound
                    ' is 2, so Text23 shows 3.
                    FLAG = Split(Text27.Text, ",")
                    Text23.Text = UBound(FLAG) + 1
                Else
                    Call DateFormatDll.KeyF(eventArgs)
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        FLAG = Nothing
        STR = Nothing
        str1 = Nothing
        Exit Sub
' Any runtime error jumps here and the handler ends without a message. The key has already been
' changed in whatever state it had reached.
L1:
        'Resume Next
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Entering a group blanks the individual route: Text25 is reset to "0" and Text10, Text11 and
    ''' Text12 are disabled. Clearing Text24 enables those three boxes again but leaves Text25 as it
    ''' is.
    ''' </summary>
    Private Sub Text24_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.TextChanged
        On Error Resume Next
        If Text24.Text <> "" Then
            Text25.Text = "0"
            Text11.Enabled = False
            Text12.Enabled = False
            Text10.Enabled = False
        Else
            Text11.Enabled = True
            Text12.Enabled = True
            Text10.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Double-click always opens the group list. It then validates the result through the same
    ''' groupaccno/groupname lookup used on Enter and on Validating.
    ''' </summary>
    Private Sub Text24_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.DoubleClick
        On Error GoTo L0
        Dim SQLQUERY As String = String.Empty
        SQLQUERY = "Select groupname  As B From [groupaccount] Order By groupname"
        Call Sk_ModSelection.Sk_Selectionwindow(Text24, SQLQUERY, "SALE MAN GROUP LIST", G_Con, Text3, 0)
        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text24, Text25, "groupaccno", "groupname", "[groupaccount]", G_Con, "")
        SQLQUERY = Nothing
        Exit Sub
L0:
        'Resume Next
    End Sub
    Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
        On Error Resume Next
        Text24.SelectAll()
        Text24.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Keyb receives every key first. On Escape, focus jumps to Text13 only when the group is blank
    ''' or passes the lookup; otherwise focus stays here.
    ''' </summary>
    Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
        On Error GoTo L0
        Call DateFormatDll.Keyb(eventArgs)
        Dim SQLQUERY As String = String.Empty
        Dim B As String = String.Empty
        Dim C As String = String.Empty
        Dim D As String = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text24.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text24, Text25, "groupaccno", "groupname", "[groupaccount]", G_Con, "") Then
                Text13.Focus()
            End If
        End If
        D = Nothing
        SQLQUERY = Nothing
        C = Nothing
        B = Nothing
        Exit Sub
L0:
        'Resume Next
    End Sub
    ''' <summary>
    ''' On Enter, an invalid group opens the group list and is checked again. A valid group forwards
    ''' the key to KeyF. Lowercase letters become capitals as in Text23.
    ''' </summary>
    Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error GoTo L0
        Dim SQLQUERY As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text24, Text25, "groupaccno", "groupname", "[groupaccount]", G_Con, "") Then
                SQLQUERY = "Select groupname  As B From [groupaccount] Order By groupname"
                Call Sk_ModSelection.Sk_Selectionwindow(Text24, SQLQUERY, "SALE MAN GROUP LIST", G_Con, Text3, 0)
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text24, Text25, "groupaccno", "groupname", "[groupaccount]", G_Con, "")
            Else
                Call DateFormatDll.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        SQLQUERY = Nothing
        Exit Sub
L0:
        'Resume Next
    End Sub
    Private Sub Text24_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
        On Error Resume Next
        Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Cancelling keeps focus in Text24. This happens when the group fails the lookup, or when
    ''' JK_WrongDateperiodcomAcGroup reports that the MaskEdBox2 to MaskEdBox3 period clashes for
    ''' scheme Text1. The date check runs only after the lookup succeeds.
    ''' </summary>
    Private Sub Text24_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text24.Validating
        On Error GoTo L0
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text24, Text25, "groupaccno", "groupname", "[groupaccount]", G_Con, "") Then
            eventArgs.Cancel = True
        Else
            If Sk_ModPrdComission.JK_WrongDateperiodcomAcGroup(MaskEdBox2.Text, MaskEdBox3.Text, Text1.Text, "") = True Then
                MsgBox("Date Period Conflicting With Previous Date Period ???", MsgBoxStyle.Information)
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        Exit Sub
L0:
        'Resume Next
    End Sub
    Private Sub txtfromamt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfromamt.Enter
        On Error Resume Next
        txtfromamt.SelectAll()
        txtfromamt.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtfromamt_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtfromamt.KeyDown
        On Error Resume Next
        Call DateFormatDll.Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Like most handlers here, errors are ignored through On Error Resume Next. Each typed
    ''' character is replaced by the character whose code KeyValidate returns for it.
    ''' </summary>
    Private Sub txtfromamt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtfromamt.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            txttoAmt.Focus()
        End If
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub txtfromamt_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfromamt.Leave
        On Error Resume Next
        ' Val reads the leading number and ignores the rest. For example, "12.5" becomes "12.50",
        ' "7kg" becomes "7.00" and "abc" becomes "0.00", so the box never keeps non-numeric text
        ' after focus leaves. Note that the colour here reverts to white, not the pale yellow
        ' Text23 and Text24 use.
        txtfromamt.Text = Format(Val(txtfromamt.Text), "########0.00")
        txtfromamt.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txttoAmt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttoAmt.Enter
        On Error Resume Next
        txttoAmt.SelectAll()
        txttoAmt.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txttoAmt_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttoAmt.KeyDown
        On Error Resume Next
        Call DateFormatDll.Keyb(eventArgs)
    End Sub
    Private Sub txttoAmt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttoAmt.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            txtCommperQty.Focus()
        End If
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub txttoAmt_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttoAmt.Leave
        On Error Resume Next
        ' The same Val and two-decimal rewrite as txtfromamt applies to the upper amount.
        txttoAmt.Text = Format(Val(txttoAmt.Text), "########0.00")
        txttoAmt.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Runs a garbage collection, resets cdm and drops the JK_SelectTxt reference as the window
    ''' closes.
    ''' </summary>
    Private Sub SK_FrmPrdComission_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GC.Collect()
        cdm = False
        JK_SelectTxt = Nothing
    End Sub
    ''' <summary>
    ''' The mask boxes select their whole contents on focus, so typing replaces the old date instead
    ''' of inserting into it.
    ''' </summary>
    Private Sub MaskEdBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox1.GotFocus
        MaskEdBox1.SelectAll()
    End Sub
    Private Sub MaskEdBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus
        MaskEdBox2.SelectAll()
    End Sub
    Private Sub MaskEdBox3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox3.GotFocus
        MaskEdBox3.SelectAll()
    End Sub
    ''' <summary>
    ''' Accepts a blank box or a number from 0 to 100. For example, "-5" and "150" cancel and keep
    ''' focus, as does non-numeric text like "x". "2.5" passes, and the Leave handler then shows it
    ''' as "2.50".
    ''' </summary>
    Private Sub txtCommperQty_Validating(ByVal sender As Object, ByVal EventArgs As System.ComponentModel.CancelEventArgs) Handles txtCommperQty.Validating
        On Error Resume Next
        If Not IsNumeric(txtCommperQty.Text) Then
            If txtCommperQty.Text.Trim().Length > 0 Then
                EventArgs.Cancel = True
            End If
        ElseIf Val(txtCommperQty.Text) < 0 Then
            EventArgs.Cancel = True
        ElseIf Val(txtCommperQty.Text) > 100 Then
            EventArgs.Cancel = True
        ElseIf Val(txtCommperQty.Text) < -100 Then
            EventArgs.Cancel = True
        Else
            If txtCommperQty.Text.Trim().Length > 0 Then
            Else
                txtCommperQty.Text = Format(Val(txtCommperQty.Text), "########0.000")
            End If
        End If
        EventArgs.Cancel = EventArgs.Cancel
    End Sub
    Private Sub txtCommperQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCommperQty.Enter
        txtCommperQty.SelectAll()
        txtCommperQty.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtCommperQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCommperQty.KeyDown
        DateFormatDll.Keyb(e)
    End Sub
    Private Sub txtCommperQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCommperQty.KeyPress
        ' Enter moves focus from the per-quantity commission to the from-quantity box.
        If Asc(e.KeyChar) = 13 Then
            txtfrmqty.Focus()
        End If
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(e.KeyChar)))
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub txtfrmqty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtfrmqty.Leave
        On Error Resume Next
        ' The from quantity gets the same Val rewrite with two decimals, so "abc" becomes "0.00".
        txtfrmqty.Text = Format(Val(txtfrmqty.Text), "########0.00")
        txtfrmqty.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtfrmqty_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtfrmqty.KeyPress
        ' Enter moves focus to the to-quantity box, which in turn leads to the Add button.
        If Asc(EventArgs.KeyChar) = 13 Then
            txtToqty.Focus()
        End If
        EventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(EventArgs.KeyChar)))
        EventArgs.KeyChar = Chr(Asc(EventArgs.KeyChar))
    End Sub
    Private Sub txtfrmqty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtfrmqty.Enter
        txtfrmqty.SelectAll()
        txtfrmqty.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtfrmqty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfrmqty.KeyDown
        DateFormatDll.Keyb(e)
    End Sub
    Private Sub txtToqty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToqty.Enter
        txtToqty.SelectAll()
        txtToqty.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtToqty_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtToqty.KeyPress
        On Error Resume Next
        ' Enter moves focus to Command4, so pressing Enter again adds the typed line.
        If Asc(EventArgs.KeyChar) = 13 Then
            Command4.Focus()
        End If
        EventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(EventArgs.KeyChar)))
        EventArgs.KeyChar = Chr(Asc(EventArgs.KeyChar))
    End Sub

    Private Sub txtToqty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToqty.Leave
        On Error Resume Next
        ' The upper quantity is rewritten with two decimals, just like the from quantity.
        txtToqty.Text = Format(Val(txtToqty.Text), "########0.00")
        txtToqty.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtToqty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtToqty.KeyDown
        DateFormatDll.Keyb(e)
    End Sub
    ''' <summary>
    ''' Makes Form16 a child of this window and sets PartyCre to 1. It presets Form16's group to
    ''' "PARTY(Sundry Deb)" with group number 1, then opens party entry through MDIForm1's menu
    ''' handler. Focus returns to Text11 when PartyCre has become 0 by the time that call returns.
    ''' </summary>
    Private Sub Command8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        Form16.Combo2.Text = "PARTY(Sundry Deb)"
        Form16.TxtgroupNo.Text = "1"
        Text11.Focus()

        MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        If PartyCre = 0 Then
            Text11.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same flow for a personal-management account, group 30. Here the Form16 combo and group
    ''' number are set after the menu handler is called, and Text12 gets focus.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        Text12.Focus()
        MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        Form16.Combo2.Text = "MANAGEMENT(PERSONAL)"
        Form16.TxtgroupNo.Text = "30"
        If PartyCre = 0 Then
            Text12.Focus()
        End If

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Opens SK_frmGroupAccountmaster through SK_MasterForm with this form and the argument 1.
        Call SK_G_Mod_Globalfunction.SK_MasterForm(Me, SK_frmGroupAccountmaster, 1)
    End Sub
    ''' <summary>
    ''' ShowDialog blocks until the reference dialog closes. Only then are its Text1.Tag and
    ''' Text2.Tag copied into Text10's AccessibleDescription and Text, so whatever the dialog left
    ''' in those tags wins.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        CK_RefBy_230509.chkCallMaster.Checked = True
        CK_RefBy_230509.ShowDialog()
        Text10.AccessibleDescription = CK_RefBy_230509.Text1.Tag
        Text10.Text = CK_RefBy_230509.Text2.Tag
        Text12.Focus()
    End Sub
    Private Sub txtCommperQty_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles txtCommperQty.Leave
        On Error Resume Next
        ' The per-quantity commission is shown with two decimals on leave, even though validation
        ' allows any number from 0 to 100.
        txtCommperQty.Text = Format(Val(txtCommperQty.Text), "########0.00")
        txtCommperQty.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Accept / Modify (the caption Sk_GetCommissionsno sets) saves the scheme in Text1.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call Sk_AcceptcommissionSno()
    End Sub
    ' Accept / Modify &Print: the same save, then the scheme's slip (print type COMMISSION).
    Private Sub Command6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ' Sno is read before the save, so the slip prints the scheme number that was on screen
        ' when the button was pressed, whatever the save leaves in Text1.
        Dim Sno As String = Text1.Text
        Call Sk_AcceptcommissionSno()
        dorlelioShowPrintDialog("COMMISSION", "", "COMMISSION", Sno, "00", "", "", False)
    End Sub
    ' The footer's other buttons: Add puts the line typed above into the grid, Delete removes the scheme
    ' in Text1 (after the question the screens ask before a delete), Close shuts the window.
    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Call Sk_FillCommissiondetailgrid()
    End Sub
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' Sk_DeleteCommissionSno runs only on Yes; No or closing the box leaves the scheme as it
        ' is.
        If MsgBox(Space(4) & "Delete !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Call Sk_DeleteCommissionSno()
        End If
    End Sub
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Me.Close()
    End Sub
    Private Sub SK_FrmPrdComission_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Form setup is left entirely to Sk_PrepareCommissionform, and an error there is ignored
        ' so the window still opens.
        Call Sk_PrepareCommissionform()
    End Sub

End Class
