' Handles the input fields of a party or account master form. Typed letters are uppercased. Enter
' or a double-click opens a pick list when a field is blank or its text fails an SK_Strvalidate
' check against a table. After each pick, SK_Strvalidate is called again with the field's
' companion code box. Party type and status use fixed comma-separated lists rather than queries.
' Leaving the account group combo shows, hides and repositions panels according to the group
' number. Every handler runs under On Error Resume Next, so failing lookups or database calls
' continue silently.
Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll
Partial Friend Class Form16
    Inherits System.Windows.Forms.Form
    Private Sub TxtMsrInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMsrInfo.KeyPress
        On Error Resume Next
        Dim Rs As New ADODB.Recordset

        Dim SqlStr As String = String.Empty
        ' ASCII 97 to 122 are 'a' to 'z', so a typed 'm' is replaced by 'M' before the box
        ' receives it; other characters pass unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
        ' Character 13 is Enter; every other key goes to keyF through the outer Else.
        If Asc(e.KeyChar) = 13 Then
            ' The lookup opens when the box is blank or when SK_Strvalidate returns False against
            ' the party table's pcode and pname columns; otherwise Enter falls through to keyF.
            If (TxtMsrInfo.Text.Trim = ("")) Or (Not SK_Strvalidate(TxtMsrInfo, txtmsrno, "pcode", "pname", "party", G_Con, "")) Then
                SqlStr = "Select * from msr "
                ' Every msr row is opened only to test whether the table has any; cursor type 3 is
                ' the ADO static cursor, which reports a usable RecordCount.
                Rs.Open(SqlStr, G_Con, 3)
                ' A non-empty msr table wins. Only when msr is empty and the salespersonshow
                ' parameter is True does the list fall back to party rows with accounttype 30.
                If Rs.RecordCount > 0 Then
                    Dim I As String = String.Empty
                    I = ("Select distinct msrname As B From msr Order By msrname")
                    Call Sk_Selectionwindow(TxtMsrInfo, I, "MSR LIST", G_Con, Text23, 0)
                    ' The picked name is checked again, now against msr's msrno and msrname
                    ' columns, with txtmsrno as the companion box.
                    SK_Strvalidate(TxtMsrInfo, txtmsrno, "msrno", "msrname", "msr", G_Con, "")
                    I = Nothing
                ElseIf (GetParameterDataTable("salespersonshow", False, 0) = True) Then

                    ' Unlike the double-click handler, this fallback runs when the text is
                    ' non-blank or fails the msr check; a match sends Enter to keyF instead.
                    If (TxtMsrInfo.Text.Trim <> "") Or (Not SK_Strvalidate(TxtMsrInfo, txtmsrno, "msrno", "msrname", "msr", G_Con, "")) Then
                        Dim plstr As String = String.Empty
                        plstr = "Select distinct pname As B From party where accounttype=30 Order By pname"
                        Call Sk_Selectionwindow(TxtMsrInfo, plstr, "MSR LIST", G_Con, Text23, 0)
                        ' In the fallback the check goes back to party's pcode and pname, so
                        ' txtmsrno is paired with a party row rather than an msr row.
                        SK_Strvalidate(TxtMsrInfo, txtmsrno, "pcode", "pname", "party", G_Con, "")
                        plstr = Nothing
                    Else

                        keyF(e)
                    End If
                Else

                    keyF(e)
                End If
                ' Close sits inside the branch that opened Rs; the other paths never open it.
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
            Else

                keyF(e)
            End If
        Else

            keyF(e)
        End If

        SqlStr = Nothing

        Rs = Nothing

        Exit Sub
    End Sub

    Private Sub TxtPartyType_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPartyType.DoubleClick
        On Error Resume Next

        Dim UMsg As String = String.Empty
        ' The same five GST party types are accepted by TxtPartyType_Validating, so a change to
        ' this list must be made there too.
        UMsg = ("REGULAR(REGISTERED),COMPOSITION(REGISTERED),UNREGISTERED,END USER,UIN")
        Call Sk_SelectionwindowTx(TxtPartyType, UMsg, "LIST OF GST IN OBJECT", Text14)

        UMsg = Nothing
    End Sub

    Private Sub TxtPartyType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPartyType.KeyPress
        On Error Resume Next

        Dim UMsg As String = String.Empty
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
        If Asc(e.KeyChar) = 13 Then
            ' The first test requires blank text, so the other five comparisons always hold once
            ' it passes. In effect the list opens only for an empty box, and any typed text sends
            ' Enter to keyF.
            If (TxtPartyType.Text.Trim = ("")) And (TxtPartyType.Text.Trim <> "REGULAR(REGISTERED)") And (TxtPartyType.Text.Trim <> "COMPOSITION(REGISTERED)") And (TxtPartyType.Text.Trim <> "UNREGISTERED") And (TxtPartyType.Text.Trim <> "END USER") And (TxtPartyType.Text.Trim <> "UIN") Then

                UMsg = ("REGULAR(REGISTERED),COMPOSITION(REGISTERED),UNREGISTERED,END USER,UIN")
                Call Sk_SelectionwindowTx(TxtPartyType, UMsg, "LIST OF GST IN OBJECT", Text14)
            Else

                keyF(e)
            End If

        End If

        UMsg = Nothing
    End Sub

    Private Sub TxtPartyType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtPartyType.Validating
        On Error Resume Next

        ' The comparisons are exact, untrimmed and case-sensitive. Blank text or anything outside
        ' the five values shows the message and cancels, which keeps focus in the box.
        If TxtPartyType.Text = ("REGULAR(REGISTERED)") Then Exit Sub
        If TxtPartyType.Text = ("COMPOSITION(REGISTERED)") Then Exit Sub
        If TxtPartyType.Text = ("UNREGISTERED") Then Exit Sub
        If TxtPartyType.Text = ("END USER") Then Exit Sub
        If TxtPartyType.Text = ("UIN") Then Exit Sub


        MsgBox(("Invalid Party Type"))
        e.Cancel = True
    End Sub

    Private Sub TxtAccountGrp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo2.DoubleClick
        On Error Resume Next

        Dim Main_QStr As String = String.Empty
        Dim HeadStr As String = String.Empty
        Dim StrWid As String = String.Empty
        Dim notallowtxt As String = String.Empty

        ' Two columns, group name then group number, with display widths 3000 and 800 given in the
        ' same order as HeadStr.
        Main_QStr = ("Select groupaccount.groupname,groupaccount.groupaccno " & " From groupaccount Order By groupaccount.groupname")
        HeadStr = ("GROUP NAME,GROUP CODE")
        StrWid = ("3000,800")
        notallowtxt = ("1,7")
        Call Sk_MultiColSelectionWindow(Combo2, Main_QStr, G_Con, Text25, HeadStr, StrWid, notallowtxt, 0, 0, Nothing, "Group Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        ' After the pick, TxtgroupNo is refilled through the groupaccno and groupname pair;
        ' TxtAccountGrp_Leave then lays out the form from that number.
        SK_Strvalidate(Combo2, TxtgroupNo, "groupaccno", "groupname", "groupaccount", G_Con, "")

        Main_QStr = Nothing
        HeadStr = Nothing
        StrWid = Nothing
        notallowtxt = Nothing
    End Sub

    Private Sub TxtStatus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStatus.KeyPress
        On Error Resume Next

        Dim UMsg As String = String.Empty
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
        If Asc(e.KeyChar) = 13 Then
            If (TxtStatus.Text.Trim = ("")) Then
                ' Only two statuses are offered. Enter opens the list only when the box is blank;
                ' otherwise the key goes to keyF.
                UMsg = ("Continue,Dis Continue")
                Call Sk_SelectionwindowTx(TxtStatus, UMsg, "Status", Text17)
            Else
                keyF(e)
            End If

        End If

        UMsg = Nothing
    End Sub

    Private Sub TxtStatus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStatus.DoubleClick
        On Error Resume Next

        Dim UMsg As String = String.Empty
        UMsg = ("Continue,Dis Continue")
        Call Sk_SelectionwindowTx(TxtStatus, UMsg, "Status", Text17)

        UMsg = Nothing
    End Sub

    Private Sub TxtSalesPerson_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSalesPerson.KeyPress
        On Error Resume Next

        Dim UMsg As String = String.Empty
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            ' This is the same a-to-z uppercasing as the other boxes, done by a Chr, UCase and
            ' ChrW round trip.
            e.KeyChar = ChrW(Asc(UCase(Chr(Asc(e.KeyChar)))))
        End If
        If Asc(e.KeyChar) = 13 Then
            ' Sales persons are party rows with accounttype 30; the same query is used by the
            ' double-click handler and the MSR fallback.
            If (TxtSalesPerson.Text.Trim = "") Or (Not SK_Strvalidate(TxtSalesPerson, Txtsaleperno, "Pcode", "pname", "[Party]", G_Con, "")) Then
                UMsg = "Select Distinct pname As B From [Party] where accounttype = 30 Order By PName"
                Call Sk_Selectionwindow(TxtSalesPerson, UMsg, "PARTY LIST", G_Con, Text44, 0)
                SK_Strvalidate(TxtSalesPerson, Txtsaleperno, "Pcode", "pname", "[Party]", G_Con, "")
            Else
                keyF(e)
            End If
        End If
        UMsg = Nothing
        Exit Sub

    End Sub


    Private Sub TxtSalesPerson_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtSalesPerson.Validating
        On Error Resume Next


        ' Leaving the box is blocked while its text fails the Party check; blank text passes or
        ' fails only as SK_Strvalidate decides.
        If (Not SK_Strvalidate(TxtSalesPerson, Txtsaleperno, "Pcode", "pname", "Party", G_Con, "")) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub TxtSalesPerson_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalesPerson.DoubleClick
        On Error Resume Next

        Dim UMsg As String = String.Empty

        UMsg = "Select Distinct pname As B From [Party] where accounttype = 30 Order By PName"
        Call Sk_Selectionwindow(TxtSalesPerson, UMsg, "PARTY LIST", G_Con, Text44, 0)
        SK_Strvalidate(TxtSalesPerson, Txtsaleperno, "Pcode", "pname", "[Party]", G_Con, "")

        UMsg = Nothing
    End Sub

    Private Sub TxtSalesPerson_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalesPerson.GotFocus
        On Error Resume Next

        Me.TxtSalesPerson.SelectAll()
        TxtSalesPerson.BackColor = System.Drawing.Color.Lime
        ' A name left in the shared NewPartyNameRplInOutFromMasterCalling value is copied in on
        ' focus and then cleared, so it is applied once only.
        If (NewPartyNameRplInOutFromMasterCalling <> "") Then
            TxtSalesPerson.Text = NewPartyNameRplInOutFromMasterCalling
            NewPartyNameRplInOutFromMasterCalling = ""
        End If
    End Sub

    Private Sub TxtSalesPerson_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalesPerson.LostFocus
        On Error Resume Next

        ' An OLE colour is laid out as blue, green, red, so &HC0FFFF is red 255, green 255, blue
        ' 192, a pale yellow shown when the box is not focused, against Lime while it is.
        TxtSalesPerson.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub DgParty_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgParty.MouseDoubleClick
        On Error Resume Next

        ' A double-click runs the same two calls, in the same order, as Enter in DgParty_KeyDown,
        ' each given this form.
        rKOpningbancedetailAddUp(Me)
        rKdistribution(Me)
    End Sub

    Private Sub TxtAccountGrp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyDown
        On Error Resume Next

        ' Key code 27 is Escape. Focus moves only when the group validates. A non-blank Text2 goes
        ' to Command1 if Panel2 is hidden, or to Text3 if it is shown. A blank Text2 goes to
        ' Command2.
        If e.KeyCode = 27 Then

            If SK_Strvalidate(Combo2, TxtgroupNo, "groupaccno", "groupname", "groupaccount", G_Con, "") Then
                If Text2.Text <> "" Then
                    If Panel2.Visible = False Then
                        Command1.Focus()
                    Else
                        Text3.Focus()
                    End If
                Else
                    Command2.Focus()
                End If
            End If
        End If
        ' Key code 38 is the Up arrow, which returns to Text2 whatever the group check gives.
        If e.KeyCode = 38 Then Text2.Focus()
    End Sub

    Private Sub TxtAccountGrp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
        On Error Resume Next

        ' This check passes 1 as its last argument, where the other calls pass an empty string.
        If (Not SK_Strvalidate(Combo2, TxtgroupNo, "groupaccno", "groupname", "groupaccount", G_Con, 1)) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub TxtAccountGrp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo2.Leave
        On Error Resume Next

        Dim intgrpno As Integer
        Dim intgrpno2 As Integer
        Dim strgrpno As String
        strgrpno = String.Empty
        ' Val gives 0 for blank or non-numeric text, so an unset group leaves the layout as it
        ' was.
        If Val(TxtgroupNo.Text) > 0 Then
            strgrpno = Val(TxtgroupNo.Text)
            If strgrpno = "" Then Exit Sub
            ' CInt rounds rather than truncates, so a code box holding "1.6" gives 2 and takes the
            ' group 2 layout.
            intgrpno = CInt(Val(TxtgroupNo.Text))
            ' Group 1 shows every panel. Panel18 is placed 3 pixels below Panel3 and Panel17 10
            ' pixels below Panel18. For example, with Panel3 at Left 10 and Bottom 200, Panel18
            ' goes to (10,203); if Panel18 is 50 high, Panel17 goes to (10,263). Groups 1 and 2
            ' never set checkSupplier or Frame5, so those keep whatever an earlier Leave gave
            ' them.
            If intgrpno = 1 Then
                Panel1.Visible = True
                Panel2.Visible = True
                Panel3.Visible = True
                Panel4.Visible = True
                Frame8.Visible = True
                Panel19.Visible = True
                Panel4.Visible = True
                Panel18.Visible = True
                Panel17.Visible = True



                Panel18.Location = New System.Drawing.Point((Panel3.Left - 0), (Panel3.Bottom + 3))
                Panel18.Visible = True


                Panel17.Location = New System.Drawing.Point((Panel18.Left - 0), (Panel18.Bottom + 10))
                Panel17.Visible = True



                ' The party type defaults to UNREGISTERED only while the main button reads
                ' "&Accept".
                If Me.Command1.Text = ("&Accept") Then
                    Me.TxtPartyType.Text = ("UNREGISTERED")

                End If
            ElseIf intgrpno = 2 Then
                ' Group 2 hides Panel3 but uses its spot. Panel18 moves to Panel3's top-left
                ' corner and Panel17 sits directly under Panel18 with no gap.
                Frame8.Visible = True
                Panel3.Visible = True
                Panel2.Visible = True
                Panel3.Visible = False
                Panel18.Visible = True
                Panel4.Visible = True
                Panel17.Visible = True
                Panel19.Visible = True



                Panel18.Location = New System.Drawing.Point((Panel3.Left - 0), (Panel3.Top - 0))
                Panel18.Visible = True


                Panel17.Location = New System.Drawing.Point((Panel18.Left - 0), (Panel18.Bottom - 0))
                Panel17.Visible = True



            ElseIf intgrpno = 30 Then
                ' Group 30 keeps Panel2, Panel19 and Frame8 visible and hides the remaining panels
                ' and frames.
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = True
                Panel2.Visible = True
                Frame8.Visible = True
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf intgrpno = 8 Then
                ' Groups 8, 18, 23, 24, 22 and 17 share one identical layout in which only Panel2
                ' stays visible.
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf intgrpno = 18 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf intgrpno = 23 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf intgrpno = 24 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf intgrpno = 22 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf intgrpno = 17 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            Else
                ' Any other positive group hides every panel and frame and also clears Check1.
                Check1.Checked = False
                checkSupplier.Visible = False

                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
                Frame8.Visible = False
                Panel3.Visible = False
                Panel2.Visible = False
                Frame5.Visible = False
                Panel19.Visible = False
            End If
        End If
        intgrpno = Nothing
        intgrpno2 = Nothing
        strgrpno = Nothing
    End Sub

    Private Sub TxtMsrInfo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMsrInfo.DoubleClick
        On Error Resume Next
        Dim Rs As New ADODB.Recordset

        Dim SqlStr As String = String.Empty


        ' This mirrors Enter in TxtMsrInfo_KeyPress, except that the fallback below runs on blank
        ' text or a failed msr check, and nothing is passed to keyF.
        If (TxtMsrInfo.Text.Trim = ("")) Or (Not SK_Strvalidate(TxtMsrInfo, txtmsrno, "pcode", "pname", "party", G_Con, "")) Then
            SqlStr = "Select * from msr "
            Rs.Open(SqlStr, G_Con, 3)
            If Rs.RecordCount > 0 Then
                Dim I As String = String.Empty
                I = ("Select distinct msrname As B From msr Order By msrname")
                Call Sk_Selectionwindow(TxtMsrInfo, I, "MSR LIST", G_Con, Text23, 0)
                SK_Strvalidate(TxtMsrInfo, txtmsrno, "msrno", "msrname", "msr", G_Con, "")
                I = Nothing
            ElseIf (GetParameterDataTable("salespersonshow", False, 0) = True) Then

                If (TxtMsrInfo.Text.Trim = ("")) Or (Not SK_Strvalidate(TxtMsrInfo, txtmsrno, "msrno", "msrname", "msr", G_Con, "")) Then
                    Dim plstr As String = String.Empty
                    plstr = "Select distinct pname As B From party where accounttype=30 Order By pname"
                    Call Sk_Selectionwindow(TxtMsrInfo, plstr, "MSR LIST", G_Con, Text23, 0)
                    SK_Strvalidate(TxtMsrInfo, txtmsrno, "pcode", "pname", "party", G_Con, "")
                    plstr = Nothing
                End If

            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
        End If

        Exit Sub
    End Sub

    Private Sub TxtHeadQtr_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHeadQtr.DoubleClick
        On Error Resume Next

        Dim SqlStr As String = String.Empty

        ' The district picked becomes the head quarter, and txtheadqtrNo receives its districtno
        ' through the validation call.
        SqlStr = "Select distinct districtname As B From district Order By districtname"
        Call Sk_Selectionwindow(TxtHeadQtr, SqlStr, "DISTRICT LIST", G_Con, TxtMsrInfo, 0)
        SK_Strvalidate(TxtHeadQtr, txtheadqtrNo, "districtno", "districtname", "district", G_Con, "")


        SqlStr = Nothing

        Exit Sub
    End Sub

    Private Sub DgParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgParty.KeyDown
        On Error Resume Next


        If e.KeyCode = Keys.Enter Then

            ' SuppressKeyPress stops the grid from also acting on Enter, such as moving to the
            ' next row, before the two calls run.
            e.SuppressKeyPress = True
            rKOpningbancedetailAddUp(Me)
            rKdistribution(Me)

        End If
        ' Ctrl+A, or F9 without Shift, jumps to TxtType; TxtType_KeyDown uses the same keys to
        ' come back, so the pair toggles focus.
        If (e.Control And e.KeyCode = Keys.A) Or (Not e.Shift And e.KeyCode = Keys.F9) Then
            TxtType.Focus()
        End If
    End Sub

    Private Sub TxtType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtType.KeyDown
        On Error Resume Next

        ' Up arrow sends Shift+Tab, which moves focus to the previous control in tab order.
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")

        If (e.KeyCode = Keys.Escape) Then
            ' Escape goes to Command2 when Text2 is blank and to Command1 otherwise, the same
            ' choice TxtAccountGrp_KeyDown makes.
            If Text2.Text = "" Then
                Command2.Focus()
            Else
                Command1.Focus()
            End If
        End If

        If (Not e.Shift And e.KeyCode = Keys.F9) Or (e.Control And e.KeyCode = Keys.A) Then
            DgParty.Focus()
            ' The first cell of row 0 is selected; on an empty grid the error is passed over by On
            ' Error Resume Next.
            DgParty.Rows(0).Cells(0).Selected = True
        End If
    End Sub
    Private Sub TxtMsrInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMsrInfo.KeyDown
        On Error Resume Next
        ' Up arrow steps back one control, as in the other boxes.
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub TxtHeadQtr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHeadQtr.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub TxtBillingOn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillingOn.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
        ' Escape leaves this box for Text23 instead of following tab order.
        If (e.KeyCode = Keys.Escape) Then
            Text23.Focus()
        End If
    End Sub
    Private Sub TxtPartyType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPartyType.KeyDown
        On Error Resume Next
        ' Escape moves focus to Check1; Up arrow steps back one control.
        If e.KeyCode = Keys.Escape Then Me.Check1.Focus()
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub

    Private Sub Text44_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text44.KeyDown
        On Error Resume Next
        ' Text44 gets the same Up-arrow step back as the other lookup boxes.
        If e.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
End Class
