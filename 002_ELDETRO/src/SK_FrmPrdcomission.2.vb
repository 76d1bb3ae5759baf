' Handles keyboard, mouse and focus events for four lookup boxes on a commission form: Text10
' (Doctor), Text11 (Party), Text12 (salesman-type parties) and Text13 (product group). The lookup
' boxes follow one pattern. Enter selects the text and highlights the box. KeyPress upper-cases
' letters and, on Enter, checks the text with SK_Strvalidate, opening a multi-column pick window
' when the check fails. Validating keeps focus in the box until the check passes and the date
' period in MaskEdBox2/MaskEdBox3 does not conflict. TextChanged handlers on Text11, Text12 and
' Text13 enable and disable sibling boxes, so a record is tied to one doctor, party or salesman.
' F11/F12 in the party boxes open a window of existing commission records that fills Text17.
Partial Class SK_FrmPrdComission
    Inherits System.Windows.Forms.Form

    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error GoTo ERR1
        Dim ND As Boolean
        Dim mVname As String = String.Empty


        ' ASCII codes 97 to 122 are the lower-case letters, so 'a' (97) is replaced by "A" (65)
        ' before the box receives it; other keys pass unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty
        ' Keys.Return has the value 13, the same code the Enter key produces as a character, so
        ' this compares a char code with a key code.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            ' SK_Strvalidate is given Text10, Text4, the Doctor table and its Sno/Pname fields; a
            ' False result sends the user to the pick window instead of accepting the text.
            ND = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text4, "Sno", "Pname", "Doctor", pms.G_Con, "")

            If ND = False Then
                ' The caption, width and flag lists are comma-separated and have one entry per
                ' SELECT column, nine here; editing the query means editing all four together.
                mCaption = "NO,DOCTOR NAME,ADDRESS1,ADDRESS2,CITY,PHONE,QUALIFICATION,REGNO,SPECNAME"

                mWidth = "1000,3000,3000,3000,2000,2000,2000,2000,2000"
                mFlag = "1,1,1,1,1,1,1,1,1"

                mVname = "SELECT Doctor.sno, Doctor.Pname, Doctor.Address1, Doctor.Address2, Doctor.City, Doctor.phone1, Doctor.Qualification, Doctor.RegNo, Doctor.specname FROM Doctor order By doctor.pname"

                ' Text10 is wrapped in parentheses, so it goes as an expression; even if the
                ' helper's parameter is ByRef, it cannot replace the form's Text10 reference.
                Call Sk_ModSelection.Sk_MultiColSelectionWindow((Text10), mVname, pms.G_Con, Text3, mCaption, mWidth, mFlag, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' The check runs again on whatever the pick window left in Text10; its result is
                ' not used.
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text4, "Sno", "Pname", "Doctor", pms.G_Con, "")

            Else
                ' When the text already matches, the Enter key is handed to KeyF from
                ' DateFormatDll instead.
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        mVname = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Exit Sub
' Any runtime error resumes at the statement after the failing one, so a failed lookup or query
' leaves the handler running without a message.
ERR1:
        Resume Next
    End Sub

    ''' <summary>
    ''' On leaving, the box goes back to the background colour that every Leave handler here uses,
    ''' replacing the Lime set on Enter.
    ''' </summary>
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Validating works on a local copy of Cancel and writes it back once at the end; setting it
    ''' True keeps focus in Text10.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error GoTo ERR1
        Dim NT As Boolean
        Dim Cancel As Boolean = eventArgs.Cancel

        ' A failed doctor check cancels at once; the date-period check below runs only after this
        ' check passes.
        NT = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text4, "Sno", "Pname", "Doctor", pms.G_Con, "")

        If NT = False Then
            Cancel = True
        ElseIf Sk_ModPrdComission.SK_WrongDateperiodcomDoctor(MaskEdBox2.Text, MaskEdBox3.Text, Text1.Text) = True Then
            MsgBox("Date Period Conflicting With Previous Date Period ???", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Once Text11 holds non-blank text, the doctor, salesman, Text23 and Text24 boxes are disabled
    ''' and Text5 is reset to "0"; blanking it re-enables them. Trim makes text of only spaces count
    ''' as empty.
    ''' </summary>
    Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        On Error Resume Next
        If Text11.Text.Trim <> "" Then
            Text5.Text = "0"
            Text10.Enabled = False
            Text12.Enabled = False
            Text23.Enabled = False
            Text24.Enabled = False
        Else
            Text10.Enabled = True
            Text12.Enabled = True
            Text23.Enabled = True
            Text24.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike KeyPress, a double-click opens the party list every time, with no check first, then
    ''' checks the chosen text into Text5.
    ''' </summary>
    Private Sub Text11_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.DoubleClick
        On Error GoTo ERR1
        Dim mVname As String = String.Empty

        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty

        mCaption = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        mWidth = "1000,3000,3000,3000,2000,2000,2000"
        mFlag = "1,1,1,1,1,1,1"

        ' VAL(party.accounttype) = '1' limits the list to parties whose account type evaluates to
        ' 1; the salesman box uses '30' instead.
        mVname = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where VAl(party.accounttype) = '1' Order By party.pname"

        Call Sk_ModSelection.Sk_MultiColSelectionWindow((Text11), mVname, pms.G_Con, Text3, mCaption, mWidth, mFlag, 1, 0, Nothing, "SELECT A PARTY", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text11, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")

        mVname = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub

    ''' <summary>
    ''' SelectAll makes the first typed character replace the current text.
    ''' </summary>
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Keyb is called before any key handling. Escape moves focus to Text13 only if the party box
    ''' is blank or passes the check; otherwise focus stays.
    ''' </summary>
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error GoTo ERR1
        Dim Shift As Integer

        Dim mPos As Integer
        Dim mCode As String = String.Empty
        Dim NT As Boolean

        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If (Text11.Text.Trim = "") Or (Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text11, Text5, "Pcode", "Pname", "Party", pms.G_Con, "") = True) Then
                Text13.Focus()
            End If
        End If

        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty
        Dim mFldVar As String = String.Empty

        ' Not binds tighter than And, and And tighter than Or, so this reads (not Shift and D) or
        ' (not Shift and F11).
        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.D Or Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then ''F11
            mCaption = "SNO,SDATE,PARTY NAME,SALESMAN,FROMDATE,TODATE"
            mWidth = "800,1200,3000,3000,1500,1500"
            mFlag = "1,1,1,1,1,1"
            mPos = Val(Text11.Text)
            ' Dates are formatted dd/MM/yyyy in the query, so the pick window shows them ready for
            ' display; Party_1 is a second copy of Party that resolves the salesman name.
            mFldVar = "Select Sno,Sdate,Party.Pname As Party,Party_1.Pname As Salesman,format(fromdate,'dd/MM/yyyy') as fromdate,  format(todate,'dd/MM/yyyy') as todate From (commission left join Party on commission.pcode = party.pcode)  left join  Party as Party_1 on commission.salesman = party_1.pcode order by sdate,sno"

            ' With this branch's query, the window lists every commission record; it writes into
            ' Text17, with Text11 as the related control, and its return value is kept in mCode.
            mCode = Sk_ModSelection.Sk_MultiColSelectionWindow((Text17), mFldVar, pms.G_Con, Text11, mCaption, mWidth, mFlag, 1, 0, Nothing, "PREVIOUS RECORD SELECTION WINDOW", 0, 0, mFldVar, 1, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Shift = 0

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.E And eventArgs.Control Or Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then  'CTRL+E or F12
            mCaption = "SNO,SDATE,PARTY NAME,SALESMAN,FROMDATE,TODATE"
            mWidth = "800,1200,3000,3000,1500,1500"

            mFlag = "1,1,1,1,1,1"

            ' Val reads the leading number from the text, so "25" gives 25 and "ABC" gives 0.
            mPos = Val(Text11.Text)


            ' Str(25) returns " 25" with a leading space for the sign, and LTrim removes it,
            ' giving "where PCODE = 25 order by sdate,sno".
            mFldVar = "Select Sno,Sdate,Party.Pname As Party,Party_1.Pname As Salesman,format(fromdate,'dd/MM/yyyy') As fromdate,format(todate,'dd/MM/yyyy') as todate " & _
                " From (commission left join Party on commission.pcode = party.pcode) " & _
                " left join  Party as Party_1 on commission.salesman = party_1.pcode" & _
                " where PCODE = " & LTrim(Str(mPos)) & " order by sdate,sno"

            mCode = Sk_ModSelection.Sk_MultiColSelectionWindow((Text17), mFldVar, pms.G_Con, Text11, mCaption, mWidth, mFlag, 1, 0, Nothing, "PREVIOUS RECORD SELECTION WINDOW", 0, 0, mFldVar, 1, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Shift = 0


        End If
        ' Setting the locals to Nothing resets strings to Nothing and the Integers to 0.
        mFldVar = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Shift = Nothing
        mCode = Nothing
        mPos = Nothing

        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Same Enter-key flow as Text10_KeyPress, but against the Party table, filling Text5, and
    ''' listing only account type 1 parties.
    ''' </summary>
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error GoTo ERR1
        Dim ND As Boolean
        Dim mVname As String = String.Empty


        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            ND = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text11, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")

            If ND = False Then
                mCaption = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"

                mWidth = "1000,3000,3000,3000,2000,2000,2000"
                mFlag = "1,1,1,1,1,1,1"

                mVname = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname" & _
                " FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno" & _
                    " Where VAl(party.accounttype) = '1' Order By party.pname"


                Call Sk_ModSelection.Sk_MultiColSelectionWindow((Text11), mVname, pms.G_Con, Text3, mCaption, mWidth, mFlag, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text11, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        mVname = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Validating cancels when the party check fails or SK_WrongDateperiodcomParty reports a period
    ''' conflict.
    ''' </summary>
    Private Sub Text11_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error GoTo ERR1
        Dim NT As Boolean
        Dim Cancel As Boolean = eventArgs.Cancel

        NT = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text11, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")

        If NT = False Then
            Cancel = True
        ElseIf Sk_ModPrdComission.SK_WrongDateperiodcomParty(MaskEdBox2.Text, MaskEdBox3.Text, Text1.Text) = True Then
            MsgBox("Date Period Conflicting With Previous Date Period ???", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Cancel = True
        End If
        ' This runs even when Cancel was set above: Text19 is enabled only while Text11 is empty.
        ' Text13_TextChanged applies the same rule.
        If Text11.Text = "" Then
            Text19.Enabled = True
        Else
            Text19.Enabled = False
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' The first block makes the salesman choice exclusive, as in Text11_TextChanged. The second
    ''' block then overrides Text23. A non-empty box in Modify mode re-enables Text23, MaskEdBox6,
    ''' MaskEdBox7 and Command5. A non-empty box outside Modify mode leaves Text23 disabled. An
    ''' empty box disables Text23 even though the first block enabled it.
    ''' </summary>
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next

        If Text12.Text.Trim <> "" Then
            Text6.Text = "0"
            Text11.Enabled = False
            Text10.Enabled = False
            Text23.Enabled = False
            Text24.Enabled = False
        Else
            Text11.Enabled = True
            Text10.Enabled = True
            Text23.Enabled = True
            Text24.Enabled = True
        End If
        If Text12.Text.Trim <> "" Then
            ' Command2's caption "&Modify" is the mode test; a caption change elsewhere switches
            ' this branch off.
            If Command2.Text = "&Modify" Then
                Text23.Enabled = True
                MaskEdBox6.Enabled = True
                MaskEdBox7.Enabled = True
                Command5.Enabled = True
            End If
        Else
            Text23.Enabled = False
            MaskEdBox6.Enabled = False
            MaskEdBox7.Enabled = False
            Command5.Enabled = False

        End If

    End Sub

    Private Sub Text12_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.DoubleClick
        On Error GoTo ERR1
        Dim mVname As String = String.Empty

        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty

        mCaption = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        mWidth = "1000,3000,3000,3000,2000,2000,2000"
        mFlag = "1,1,1,1,1,1,1"

        ' Only parties whose account type evaluates to 30 are listed here, and the choice is
        ' checked into Text6.
        mVname = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where VAl(party.accounttype) = '30' Order By party.pname"

        Call Sk_ModSelection.Sk_MultiColSelectionWindow((Text12), mVname, pms.G_Con, Text3, mCaption, mWidth, mFlag, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text12, Text6, "Pcode", "Pname", "Party", pms.G_Con, "")

        mVname = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Same key handling as Text11_KeyDown, except that mPos is read from Text6 and the filtered
    ''' list matches the salesman column instead of PCODE.
    ''' </summary>
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error GoTo ERR1
        Dim Shift As Integer

        Dim mPos As Integer
        Dim mCode As String = String.Empty
        Dim NT As Boolean

        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If (Text12.Text.Trim = "") Or (Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text12, Text6, "Pcode", "Pname", "Party", pms.G_Con, "") = True) Then
                Text13.Focus()
            End If
        End If

        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty
        Dim mFldVar As String = String.Empty

        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.D Or Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then ''F11
            mCaption = "SNO,SDATE,PARTY NAME,SALESMAN,FROMDATE,TODATE"
            mWidth = "800,1200,3000,3000,1500,1500"

            mFlag = "1,1,1,1,1,1"
            mPos = Val(Text6.Text)

            mFldVar = "Select Sno,Sdate,Party.Pname As Party,Party_1.Pname As Salesman,fromdate,todate" & _
                " From (commission left join Party on commission.pcode = party.pcode)" & _
                "left join  Party as Party_1 on commission.salesman = party_1.pcode order by sdate,sno"
            mCode = Sk_ModSelection.Sk_MultiColSelectionWindow((Text17), mFldVar, pms.G_Con, Text12, mCaption, mWidth, mFlag, 1, 0, Nothing, "COMMISSION SELECTION WINDOW", 0, 0, mFldVar, 1, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Shift = 0


        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.E And eventArgs.Control Or Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then  'CTRL+E or F12
            mCaption = "SNO,SDATE,PARTY NAME,SALESMAN,FROMDATE,TODATE"
            mWidth = "800,1200,3000,3000,1500,1500"

            mFlag = "1,1,1,1,1,1"
            ' With Text6 holding "7", the filter becomes "where salesman = 7"; an empty or
            ' non-numeric Text6 gives salesman = 0.
            mPos = Val(Text6.Text)
            mFldVar = "Select Sno,Sdate,Party.Pname As Party,Party_1.Pname As Salesman,fromdate,todate" & _
                " From (commission left join Party on commission.pcode = party.pcode)" & _
                "left join  Party as Party_1 on commission.salesman = party_1.pcode" & _
            " where salesman = " & LTrim(Str(mPos)) & " order by sdate,sno"
            mCode = Sk_ModSelection.Sk_MultiColSelectionWindow((Text17), mFldVar, pms.G_Con, Text12, mCaption, mWidth, mFlag, 1, 0, Nothing, "COMMISSION SELECTION WINDOW", 0, 0, mFldVar, 1, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Shift = 0


        End If
        mFldVar = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Shift = Nothing
        mCode = Nothing
        mPos = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Same Enter-key flow as the other lookup boxes, against the Party table with Text6 as the
    ''' second box and only account type 30 parties listed.
    ''' </summary>
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error GoTo ERR1
        Dim ND As Boolean
        Dim mVname As String = String.Empty


        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Dim mCaption As String = String.Empty
        Dim mWidth As String = String.Empty
        Dim mFlag As String = String.Empty
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            ND = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text12, Text6, "Pcode", "Pname", "Party", pms.G_Con, "")

            If ND = False Then
                mCaption = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                mWidth = "1000,3000,3000,3000,2000,2000,2000"

                mFlag = "1,1,1,1,1,1,1"

                mVname = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname" & _
                " FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno" & _
                    " Where VAl(party.accounttype) = '30' Order By party.pname"


                Call Sk_ModSelection.Sk_MultiColSelectionWindow((Text12), mVname, pms.G_Con, Text3, mCaption, mWidth, mFlag, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text12, Text6, "Pcode", "Pname", "Party", pms.G_Con, "")
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        mVname = Nothing
        mCaption = Nothing
        mWidth = Nothing
        mFlag = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub

    ''' <summary>
    ''' Validating cancels when the salesman check fails or SK_WrongDateperiodcomSman reports that
    ''' the MaskEdBox2/MaskEdBox3 period conflicts.
    ''' </summary>
    Private Sub Text12_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error GoTo ERR1
        Dim NT As Boolean
        Dim Cancel As Boolean = eventArgs.Cancel

        NT = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text12, Text6, "Pcode", "Pname", "Party", pms.G_Con, "")

        If NT = False Then
            Cancel = True
        ElseIf Sk_ModPrdComission.SK_WrongDateperiodcomSman(MaskEdBox2.Text, MaskEdBox3.Text, Text1.Text) = True Then
            MsgBox("Date Period Conflicting With Previous Date Period ???", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' While Text13 has text and Text20 is blank, Text19, Text14 and Text15 are disabled. In any
    ''' other case Text7 is reset to "0", Text14 and Text15 are enabled, and Text19 follows whether
    ''' Text11 is empty.
    ''' </summary>
    Private Sub Text13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged
        On Error Resume Next
        If Text13.Text.Trim <> "" And Text20.Text.Trim = "" Then
            Text19.Enabled = False
            Text14.Enabled = False
            Text15.Enabled = False
        Else
            Text7.Text = "0"

            Text14.Enabled = True
            Text15.Enabled = True

            If Text11.Text = "" Then
                Text19.Enabled = True
            Else
                Text19.Enabled = False
            End If

        End If
        ' Clearing the group clears the two dependent boxes, so they cannot keep values from an
        ' earlier group.
        If Text13.Text.Trim = "" Then
            Text14.Text = ""
            Text15.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' JK_SelectTxt, a field declared outside this file, holds the group text from before the pick
    ''' window, so a change can be detected afterwards.
    ''' </summary>
    Private Sub Text13_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.DoubleClick
        On Error GoTo ERR1
        Dim SqlStr As String = String.Empty
        JK_SelectTxt = Text13.Text.Trim
        ' With Text20 blank, every group is listed. Otherwise only groups that have products in
        ' LevelProducts at the level number in Text21 are listed.
        If Text20.Text = "" Then
            SqlStr = "Select groupname  As B From [Group] Order By groupname"
        Else
            ' Val turns Text21 into a number, so "3" gives Levelno =3, and an empty box gives 0.
            SqlStr = "SELECT DISTINCT groupname AS B FROM LevelProducts INNER JOIN Product ON " & _
            "LevelProducts.pno1 = product.pno1 WHERE LevelProducts.Levelno =" & Val(Text21.Text) & " ORDER BY groupname"
        End If

        ' The second control given to the window is Text14 when Text20 is set, and Text2
        ' otherwise.
        If Text20.Text.Trim <> "" Then
            Call Sk_ModSelection.Sk_Selectionwindow(Text13, SqlStr, "PRODUCT GROUP LIST", pms.G_Con, Text14, 0)
        Else
            Call Sk_ModSelection.Sk_Selectionwindow(Text13, SqlStr, "PRODUCT GROUP LIST", pms.G_Con, Text2, 0)
        End If
        ' The chosen text is checked against the [Group] table, with Gno/groupname and Text7 as
        ' the paired box.
        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text13, Text7, "Gno", "groupname", "[Group]", pms.G_Con, "")
        ' Both sides are compared trimmed, so Text14 and Text15 are cleared only when the group
        ' really changed, not when the same group is picked again.
        If JK_SelectTxt <> Text13.Text.Trim Then
            Text14.Text = ""
            Text15.Text = ""
        End If
        SqlStr = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Same enter behaviour as the other lookup boxes: select all and highlight Lime.
    ''' </summary>
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
End Class
