' Keyboard, focus and lookup handlers for a data entry form. Most boxes select their text and turn
' lime on entry, pass KeyDown to Keyb and KeyPress to KeyF, and run each keystroke through a check
' limited to character codes 65 to 90. Text7 is validated against the StateMaster table through
' the shared connection P_Con, which setP_conWhenItNothing opens on demand, and the matching code
' is written into TxtScode. Text26 offers a fixed pick list when Enter is pressed on an empty box.
' Escape in some boxes moves focus to Command4 or to Command3, depending on whether Text2 holds
' text.
Option Strict Off
Option Explicit On
Imports DateFormatDll

Partial Friend Class Sk_FrmOrganisationInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is required here because the Handles clauses below attach to these controls.
    ''' </summary>
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents TxtScode As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents txtpen As System.Windows.Forms.TextBox
    Public WithEvents txtpancard As System.Windows.Forms.TextBox
    Public WithEvents txtAdharno As System.Windows.Forms.TextBox
    Public WithEvents TxtBranchName As System.Windows.Forms.TextBox
    Public WithEvents txtIFSCCode As System.Windows.Forms.TextBox
    Public WithEvents txtAggTrTJun As System.Windows.Forms.TextBox
    Public WithEvents txtAggTrPreYear As System.Windows.Forms.TextBox
    Public WithEvents Command4 As System.Windows.Forms.Button

    ''' <summary>
    ''' Enter on an empty Text26 opens a fixed pick list instead of moving on. Enter on a filled box
    ''' goes to KeyF. Other keys get only the character-range step.
    ''' </summary>
    Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        ' With Resume Next, a runtime error in any call below is skipped and the handler continues
        ' with the next statement.
        On Error Resume Next
        Dim X As String = String.Empty
        ' Only codes 65 to 90 enter this branch. The code number becomes text, and ChrW turns it
        ' back into a character under Option Strict Off. For example, 'A' gives 65, then "65",
        ' then 'A' again.
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If
        Dim J As String = String.Empty
        ' 13 is the Enter key's character code. Every other key falls through with nothing more
        ' done.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text26.Text.Trim = "" Then
                ' The pick list is a comma-separated string, not a query, so these seven values
                ' are the only choices it offers.
                J = "LIMITED,PVTLTD,PROPRIETORSHIP,PARTNERSHIP,SOCIETY,NGO,OTHER"
                ' txtBankName is passed to the selection helper alongside the target box and the
                ' list title.
                Call Sk_SelectionwindowTx(Text26, J, "LIST OF ORG NATURE", txtBankName)
                ' The chosen value is read back after the selection window returns, trimmed and
                ' uppercased, before the comparisons below.
                X = Text26.Text.Trim.ToUpper

                If X.ToUpper = "LIMITED" Then

                ElseIf X.ToUpper = "PVTLTD" Then

                ElseIf X.ToUpper = "PROPRIETORSHIP" Then

                ElseIf X.ToUpper = "PARTNERSHIP" Then

                ElseIf X.ToUpper = "SOCIETY" Then

                ElseIf X.ToUpper = "NGO" Then

                ElseIf X.ToUpper = "OTHER" Then

                ElseIf X = "" Then

                End If
            Else
                ' KeyF is reached only when Enter is pressed with Text26 already filled.
                Call KeyF(eventArgs)

            End If
        End If

        X = Nothing
        J = Nothing
    End Sub

    ''' <summary>
    ''' No branch sets eventArgs.Cancel, so focus can leave Text26 whatever it holds, including an
    ''' empty or unlisted value.
    ''' </summary>
    Private Sub Text26_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text26.Validating
        On Error Resume Next
        Dim X As String = String.Empty
        X = Text26.Text.Trim.ToUpper

        If X.ToUpper = "LIMITED" Then

        ElseIf X.ToUpper = "PVTLTD" Then

        ElseIf X.ToUpper = "PROPRIETORSHIP" Then

        ElseIf X.ToUpper = "PARTNERSHIP" Then

        ElseIf X.ToUpper = "SOCIETY" Then

        ElseIf X.ToUpper = "NGO" Then

        ElseIf X.ToUpper = "OTHER" Then

        ElseIf X = "" Then


        End If
        X = Nothing
    End Sub

    ''' <summary>
    ''' Selecting all text on entry means the first keystroke replaces the old value instead of
    ''' appending to it.
    ''' </summary>
    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        Text28.SelectAll()
        Text28.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        ' Keyb sees every KeyDown of this box. No other key handling is done here.
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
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
    ''' This KeyPress pattern repeats for most boxes: the 65 to 90 character step, then KeyF. Keys
    ''' outside that range reach KeyF untouched.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If


        Call KeyF(eventArgs)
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
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' The lookup runs only while TxtScode is empty. Once a code is filled, later edits to Text7 do
    ''' not re-run it until the box is emptied, which clears TxtScode first.
    ''' </summary>
    Private Sub Text7_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.TextChanged
        On Error Resume Next
        ' Clearing the code when the name is emptied stops a stale code from staying paired with a
        ' blank state name.
        If Text7.Text.Trim = "" Then TxtScode.Text = ""
        If Text7.Text.Trim <> "" And TxtScode.Text.Trim = "" Then
            ' The connection is made sure of before the lookup, because SK_Strvalidate is handed
            ' P_Con directly.
            Call setP_conWhenItNothing(P_Con)
            ' Arguments name the code column, name column and table to match Text7 against.
            ' TxtScode is the box that receives the result.
            Call SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "")
        End If
    End Sub
    ''' <summary>
    ''' The argument is only tested for Nothing. The new connection is always assigned to the field
    ''' P_Con, so calling it with P_Con is what keeps the test and the assignment on the same
    ''' object.
    ''' </summary>
    Sub setP_conWhenItNothing(con As ADODB.Connection)
        ' When the connection already exists, the method does nothing. It does not check whether
        ' an existing connection is open.
        If con Is Nothing Then
            P_Con = New ADODB.Connection
            Dim WPkey As String = String.Empty
            Dim FileName As String = String.Empty
            ' The path is built by plain concatenation. If WArea is W and MasterFile is M, the
            ' file opened is W\M.accdb.
            FileName = WArea & "\" & MasterFile & ".accdb"
            WPkey = Sk_GetConStr(FileName)
            ' There is no error handler in this method, so a failed open returns to the caller.
            ' Text7_TextChanged then resumes at its next statement.
            P_Con.Open(WPkey)
        End If
    End Sub
    ''' <summary>
    ''' Double-click always shows the state list, even when Text7 already holds a valid name. It
    ''' then validates, so TxtScode follows the new pick.
    ''' </summary>
    Private Sub Text7_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.DoubleClick
        On Error Resume Next
        Dim J As String = String.Empty
        ' StateName comes first in the column list, and the list is sorted by name.
        J = "Select  StateName,StateCode  From [StateMaster]  Order By StateName"
        ' Text8 and 0 are passed to the selection helper along with the target box, query, title
        ' and connection.
        Call Sk_Selectionwindow(Text7, J, "LIST OF STATE", P_Con, Text8, 0)
        ' Validation after the list fills TxtScode from whatever name is now in Text7.
        Call SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "")
        J = Nothing
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, Text7 only selects its text on entry and does not change colour.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter either accepts a known state by passing it on to KeyF, or opens the state list when
    ''' the box is empty or unknown.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        Dim J As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then
            ' VB Or does not short-circuit, so SK_Strvalidate runs even when Text7 is empty and
            ' may touch TxtScode in that case.
            If Text7.Text.Trim = "" Or SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "") = False Then
                J = "Select  StateName,StateCode  From [StateMaster] Order By StateName"
                ' This repeats the double-click query, so both routes show the same sorted list.
                Call Sk_Selectionwindow(Text7, J, "LIST OF STATE", P_Con, Text8, 0)
                Call SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "")
            Else
                ' KeyF receives Enter only after the name has been validated.
                Call KeyF(eventArgs)
            End If
        End If
        J = Nothing
    End Sub

    ''' <summary>
    ''' This is the guard that keeps focus in Text7 until SK_Strvalidate accepts its contents.
    ''' </summary>
    Private Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        On Error Resume Next
        ' Setting Cancel keeps focus in Text7 and stops the next control from getting it.
        If SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "") = False Then eventArgs.Cancel = True
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Same entry pattern as Text3. Only the control differs.
    ''' </summary>
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)

        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtAcNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAcNo.Enter
        On Error Resume Next
        TxtAcNo.SelectAll()
        TxtAcNo.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub TxtAcNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAcNo.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' The account number box uses the same keystroke path, so digits and other characters reach
    ''' KeyF unchanged.
    ''' </summary>
    Private Sub TxtAcNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAcNo.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub txtAdharno_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAdharno.Enter
        On Error Resume Next
        txtAdharno.SelectAll()
        txtAdharno.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtAdharno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAdharno.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtAdharno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAdharno.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)

    End Sub

    Private Sub txtAggTrPreYear_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAggTrPreYear.Enter
        On Error Resume Next
        txtAggTrPreYear.SelectAll()
        txtAggTrPreYear.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Keyb runs first, so Escape is seen by Keyb before the focus jump below.
    ''' </summary>
    Private Sub txtAggTrPreYear_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAggTrPreYear.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)

        If eventArgs.KeyCode = Keys.Escape Then
            ' Escape leads to Command4 when Text2 has text and to Command3 when it is blank. For
            ' example, Text2 = "X" sends focus to Command4.
            If Text2.Text.Trim <> "" Then Command4.Focus() Else Command3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Resume Next, so an error raised in KeyValidate or KeyF is not suppressed
    ''' here.
    ''' </summary>
    Private Sub txtAggTrPreYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAggTrPreYear.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The character code is copied into a Short before KeyValidate receives it.
        Call KeyValidate(KeyAscii)
        Call KeyF(eventArgs)
    End Sub
    Private Sub txtAggTrTJun_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAggTrTJun.Enter
        On Error Resume Next
        txtAggTrTJun.SelectAll()
        txtAggTrTJun.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The KeyDown key code, for example 27 for Escape, also goes through KeyValidate. The KeyPress
    ''' handler below does the same with the character code.
    ''' </summary>
    Private Sub txtAggTrTJun_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAggTrTJun.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' Under Option Strict Off, the Keys value is narrowed to Short implicitly.
        Dim KeyCode As Short = eventArgs.KeyCode
        Call KeyValidate(KeyCode)
        If eventArgs.KeyCode = Keys.Escape Then
            If Text2.Text.Trim <> "" Then Command4.Focus() Else Command3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter here jumps straight to Command4 instead of going through KeyF. Other keys are passed
    ''' to KeyF after KeyValidate.
    ''' </summary>
    Private Sub txtAggTrTJun_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAggTrTJun.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Call KeyValidate(KeyAscii)
        ' Text2 is not consulted on this Enter path, unlike the Escape path in KeyDown.
        If Asc(eventArgs.KeyChar) = 13 Then
            Command4.Focus()
        Else
            Call KeyF(eventArgs)
        End If
    End Sub
    Private Sub txtaperson_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtaperson.Enter
        On Error Resume Next
        txtaperson.SelectAll()
        txtaperson.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape from this box returns to txtBankName when Text2 has text, not to Command4 as the bank
    ''' and turnover boxes do.
    ''' </summary>
    Private Sub txtaperson_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtaperson.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)

        If eventArgs.KeyCode = Keys.Escape Then
            If Text2.Text.Trim <> "" Then
                txtBankName.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub

    Private Sub txtaperson_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtaperson.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub txtBankName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBankName.Enter
        On Error Resume Next
        txtBankName.SelectAll()
        txtBankName.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape from the bank name goes to Command4 or Command3 by the same Text2 test used in the
    ''' turnover boxes.
    ''' </summary>
    Private Sub txtBankName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBankName.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = Keys.Escape Then
            If Text2.Text.Trim <> "" Then Command4.Focus() Else Command3.Focus()

        End If
    End Sub

    Private Sub txtBankName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBankName.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtBranchCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBranchCode.Enter
        On Error Resume Next
        txtBranchCode.SelectAll()
        txtBranchCode.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub TxtBranchCode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBranchCode.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtBranchCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBranchCode.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub TxtBranchName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBranchName.Enter
        On Error Resume Next
        TxtBranchName.SelectAll()
        TxtBranchName.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub TxtBranchName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBranchName.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtBranchName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBranchName.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub txtIFSCCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIFSCCode.Enter
        On Error Resume Next
        txtIFSCCode.SelectAll()
        txtIFSCCode.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtIFSCCode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtIFSCCode.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    ''' <summary>
    ''' Letters pass through the same 65 to 90 step, so this code box behaves like the other text
    ''' boxes.
    ''' </summary>
    Private Sub txtIFSCCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIFSCCode.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub txtpancard_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtpancard.Enter
        On Error Resume Next
        txtpancard.SelectAll()
        txtpancard.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtpancard_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtpancard.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtpancard_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtpancard.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    Private Sub txtpen_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtpen.Enter
        On Error Resume Next
        txtpen.SelectAll()
        txtpen.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtpen_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtpen.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' This is the last of the repeated KeyPress handlers that share the character step followed by
    ''' KeyF.
    ''' </summary>
    Private Sub txtpen_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtpen.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        End If

        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Txtsector uses GotFocus and LostFocus rather than Enter. It is the only box here whose
    ''' colour is restored when it loses focus.
    ''' </summary>
    Private Sub Txtsector_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtsector.GotFocus
        On Error Resume Next
        Txtsector.SelectAll()
        Txtsector.BackColor = System.Drawing.Color.Lime
    End Sub



    Private Sub Txtsector_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtsector.LostFocus
        On Error Resume Next
        ' The restored colour is RGB 255, 255, 192. Each component is cast to Byte and then to
        ' Integer before FromArgb.
        Txtsector.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub

End Class
