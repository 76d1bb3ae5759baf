' A Windows Forms screen for choosing a party in Text1 (its code goes to Text3) and a product in
' Text2 (its code goes to Text4). It works with a grid, MSHFlexGrid1, whose contents are handled
' by outside helpers that take the form itself: Sk_GetPartyProdRateDetailGrid runs at load,
' Sk_FillPartyProdRateDetailGrid runs on Command1, and SK_RemovePartyProdRategridItem runs on a
' grid double-click or Enter. Shared state passes through module-level globals: G_Con for the
' connection, Mytable900 for print settings, and flag and name globals that carry values to and
' from the party and product master screens. One product selection form is kept for the life of
' this form and is closed when this form closes.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports AxMSHierarchicalFlexGridLib
Imports ADODB

Friend Class Sk_FrmPartyProdRate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Item counter handed by reference to every Sk_ProdSelectionWindowUnv_Optional call; Load
    ''' resets it to 0 before the first call.
    ''' </summary>
    Dim P_PrdCount As Integer
    ''' <summary>
    ''' Created once with the form and reused by Load, Text2_DoubleClick and Text2_KeyPress, so all
    ''' three share one selection window; FormClosed closes it.
    ''' </summary>
    Dim P_ProdForm As SK_FrmProdSelectionUnv = New SK_FrmProdSelectionUnv
    ''' <summary>
    ''' Ensures ResizeSelectionFormjk runs only on the first Load event, even if Load is raised
    ''' again.
    ''' </summary>
    Dim AllowResize As Boolean = True
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        ' Errors from the helper are swallowed, so a failed fill leaves the grid as it was without
        ' any message.
        On Error Resume Next

        Call Sk_FillPartyProdRateDetailGrid(Me)
    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next

        ' Escape hands focus back to the party field, as it does on Command2 and Command4.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command1.Enter
        On Error Resume Next

        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command1.Leave
        On Error Resume Next

        ' &HFF00 in OLE (BGR) order is pure green, the same colour as the Color.Lime used by the
        ' other buttons on leave.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        ' Any failing statement, such as a missing field in Mytable900, resumes at the next line,
        ' so the method always runs through to Exit Sub.
        On Error GoTo Err_Renamed
        Dim PrtIndex As Integer
        Dim HeadLine10 As String = String.Empty
        Dim ProdHeader As String = String.Empty
        Dim ProdHeaderType As String = String.Empty
        Dim BottomLineStyle As Integer
        Dim BottomLineTo10 As Double
        Dim BottomLineTo11 As Double
        Dim BottomLineTo12 As Double
        Dim BottomLineTo13 As Double
        Dim BottomLineTo14 As Double
        Dim BottomLineTo15 As Double

        Dim CustomFooterMySql As Integer
        Dim MyString142 As Integer
        MyString142 = 0
        CustomFooterMySql = MyString142

        HeadLine10 = Mytable900.Fields("headline10").Value
        ' The footer and header settings are read only when customfooter is True; otherwise they
        ' keep their zero or empty defaults.
        If Mytable900.Fields("customfooter").Value = True Then
            ProdHeader = Mytable900.Fields("productheader").Value
            ProdHeaderType = Mytable900.Fields("pheadertype").Value
            BottomLineStyle = Mytable900.Fields("bottomlinestyle").Value
            BottomLineTo10 = Val(Mytable900.Fields("line10").Value)
            BottomLineTo11 = Val(Mytable900.Fields("line11").Value)
            BottomLineTo12 = Val(Mytable900.Fields("line12").Value)
            BottomLineTo13 = Val(Mytable900.Fields("line13").Value)
            BottomLineTo14 = Val(Mytable900.Fields("line14").Value)
            BottomLineTo15 = Val(Mytable900.Fields("line15").Value)
        End If
        PrtIndex = -1

        ' A negative index from Select_party151112 leaves HeadLine10 as read from the table; zero
        ' or above replaces it with the report file name.
        PrtIndex = Select_party151112()
        If PrtIndex < 0 Then
        Else
            PrtIndex = Val(PrtIndex)
            HeadLine10 = "PartyProductRatePlan.rpt"
        End If
        PrtIndex = 0
        HeadLine10 = Nothing
        ProdHeader = Nothing
        ProdHeaderType = Nothing
        BottomLineStyle = Nothing
        BottomLineTo10 = Nothing
        BottomLineTo11 = Nothing
        BottomLineTo12 = Nothing
        BottomLineTo13 = Nothing
        BottomLineTo14 = Nothing
        BottomLineTo15 = Nothing
        CustomFooterMySql = Nothing
        MyString142 = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command2.Enter
        On Error Resume Next

        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next

        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command2.Leave
        On Error Resume Next

        ' Both Leave and LostFocus restore the lime colour, so the button is reset whichever event
        ' fires.
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command2_LostFocus(sender As Object, e As EventArgs) Handles Command2.LostFocus
        On Error Resume Next

        Command2.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is bound to MouseHover; it sets the tooltip text each time
    ''' the pointer rests on the button.
    ''' </summary>
    Private Sub Command2_MouseMove(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command2.MouseHover
        On Error Resume Next

        Dim TmpStr As String = String.Empty

        TmpStr = "Click On The Print Record Party Wise."

        ToolTip1.SetToolTip(Command2, TmpStr)
        TmpStr = Nothing
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        On Error Resume Next

        ' The flags PartyCre and globalPartyCtr are set before the main window's party-entry menu
        ' handler is invoked, so that handler sees them when it runs. The combo preset on Form16
        ' is applied only after the handler returns.
        Call ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = Text1
        MDIForm1.mnupartyent_Click(eventSender, e)
        Form16.Combo2.Text = "PARTY(Sundry Deb) 1"
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command3.Enter
        On Error Resume Next

        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command3.Leave
        On Error Resume Next

        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        ' The second On Error replaces the first, so errors jump to Err_Renamed, which resumes at
        ' the following statement.
        On Error Resume Next
        On Error GoTo Err_Renamed
        Dim MyMsg As Microsoft.VisualBasic.MsgBoxResult
        Dim myMsgTitle As String = String.Empty
        Dim CloseStr As String = String.Empty
        Dim MyBoxStyle As MsgBoxStyle = vbOKCancel Or MsgBoxStyle.Question
        CloseStr = Command4.Text.Trim()
        ' Mid from position 2 drops the caption's first character. For example, the text "&Close"
        ' gives four spaces, then "Close !!! ", a carriage return and "Close This Window.".
        myMsgTitle = Space(4) & Mid(CloseStr, 2, CloseStr.Length()) & " !!! " & Chr(13) & "Close This Window."
        MyMsg = MsgBox(myMsgTitle, MyBoxStyle)
        If MyMsg = vbOK Then
            ' Turning off auto-validation stops the Validating handlers of Text1 and Text2, which
            ' cancel on invalid input, from blocking the Close call.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            ' FormClosed calls this helper again after Close, so closing through this button
            ' reaches it twice.
            FlushPendingPartyProdRateUserLog(Me)
            If (Not Me Is Nothing) Then
                Me.Close()
            End If
        End If
        MyMsg = Nothing
        myMsgTitle = Nothing
        CloseStr = Nothing
        MyBoxStyle = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next

        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command4.Enter
        On Error Resume Next

        Command4.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command4.Leave
        On Error Resume Next

        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command4_MouseHover(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command4.MouseHover
        On Error Resume Next
        Dim Tmpstr As String = String.Empty

        Tmpstr = "Press Alt+C/R to Close."
        ToolTip1.SetToolTip(Command4, Tmpstr)
        Tmpstr = Nothing
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command8.Click
        On Error Resume Next

        ' ProductCre and globalPrdCtr are set before the product-entry menu handler runs;
        ' Text2_Enter later picks up NewProductNameFromMasterCalling, if that global has been set.
        ProductCre = 1
        globalPrdCtr = Text2
        MDIForm1.mnuprdent_Click(eventSender, e)
    End Sub
    Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command8.Enter
        On Error Resume Next

        Command8.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Command8.Leave
        On Error Resume Next

        Command8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Sk_FrmPartyProdRate_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Alt+R or Alt+F3 goes through the same confirmation path as clicking Command4; the
        ' parentheses keep Alt applied to both keys.
        If e.Alt And (e.KeyCode = System.Windows.Forms.Keys.R Or e.KeyCode = System.Windows.Forms.Keys.F3) Then
            Command4_Click(Command4, New System.EventArgs())
        Else

        End If
    End Sub
    Private Sub Sk_FrmPartyProdRate_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Every key pressed anywhere on the form is converted to its character code and passed to
        ' RejectValidate together with Check1.
        RejectValidate(KeyAscii, Check1)
    End Sub
    Private Sub Sk_FrmPartyProdRate_Load(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize Then
            ' Resizing is done before the selection window and grid are prepared; the flag is then
            ' cleared so a second Load skips it.
            ResizeSelectionFormjk(Me, False, 0, 0)

            AllowResize = False
        End If


        P_PrdCount = 0


        ' Here Text2 is passed both as the product name box and as the fifth argument, whereas the
        ' Text2 handlers pass Text5 in that position.
        Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, Me.Text2, Me.Text4, G_Con, Me.Text2, 0, 1,
                                  Nothing,
                                  P_PrdCount, Nothing, "", 0, "", "", "")
        Sk_GetPartyProdRateDetailGrid(Me)

        ' With validation off, Command4 can take focus (by mouse or Escape from the grid) without
        ' running Text1 or Text2 Validating, so an invalid entry cannot trap the user.
        Command4.CausesValidation = False
    End Sub
    Private Sub Sk_FrmPartyProdRate_FormClosed(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The log is flushed before the shared product selection form is closed; errors in either
        ' step are ignored.
        FlushPendingPartyProdRateUserLog(Me)

        P_ProdForm.Close()

    End Sub
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Call SK_RemovePartyProdRategridItem(Me)
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next


        ' Enter (13) removes the current row, Escape (27) does nothing here because KeyDownEvent
        ' moves focus to Command4, and every other key is passed to Sk_Setsearchtext with Text8,
        ' Label6 and Frame5.
        If e.keyAscii = 13 Then
            Call SK_RemovePartyProdRategridItem(Me)
        ElseIf e.keyAscii = 27 Then
            Exit Sub
        Else
            Sk_Setsearchtext((Me), Me.Text8, Me.Label6, e.keyAscii, Me.Frame5, 0)
        End If
    End Sub
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        ' Row 0 is excluded, so only rows from 1 upward get the yellow highlight; LeaveCell and
        ' Leave reset the same rows to white.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
        ' Label6 is passed to Sk_Setsearchtext on key presses and is cleared on every cell entry,
        ' focus change or selection change.
        Label6.Text = ""
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
        Label6.Text = ""
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim CtrlKeyPress
        ' In the ActiveX shift mask, bit value 2 is the Ctrl key.
        CtrlKeyPress = (e.shift And 2) > 0
        ' And binds tighter than Or, so this means Ctrl+A (65) or F9 (120) on its own; either
        ' sends focus back to the party field.
        If CtrlKeyPress And e.keyCode = 65 Or e.keyCode = 120 Then
            Text1.Focus()
        End If
        If e.keyCode = 27 Then
            Command4.Focus()
        End If
        CtrlKeyPress = Nothing
    End Sub
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
        Label6.Text = ""
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
        Label6.Text = ""
    End Sub
    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        Label6.Text = ""
    End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next


        ' Emptying the party name resets the party code to "0", so a stale code does not stay in
        ' Text3.
        If Text1.Text.Trim() = "" Then Text3.Text = "0"
    End Sub
    Private Sub Text1_DoubleClick(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text1.DoubleClick
        On Error GoTo Err_Renamed
        Dim SqlStr As String = String.Empty
        Dim CaptionStr As String = String.Empty
        Dim WidthStr As String = String.Empty
        Dim VisibleStr As String = String.Empty
        Dim SqlStr1 As String = String.Empty

        ' Seven captions, widths and visibility flags line up one-to-one with the seven columns
        ' selected by both queries.
        CaptionStr = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        WidthStr = "1000,3000,3000,3000,2000,2000,2000"
        VisibleStr = "1,1,1,1,1,1,1"
        ' The two queries differ only in the Accounttype=1 filter; SqlStr carries it and SqlStr1
        ' does not.
        SqlStr = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Accounttype=1 Order By party.pname"
        SqlStr1 = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"

        Call Sk_MultiColSelectionWindow(Text1, SqlStr, G_Con, Me.Text2,
                                        CaptionStr, WidthStr, VisibleStr, 1, 0, Nothing,
                                        "COMPANY SELECTION WINDOW", 0, 0, SqlStr1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' After the selection window closes, the chosen name is checked against Party, which also
        ' fills the code in Text3.
        Sk_Strvalidate(Text1, Text3, "Pcode", "Pname", "Party", G_Con, "")
        WidthStr = Nothing
        VisibleStr = Nothing
        SqlStr1 = Nothing
        SqlStr = Nothing
        CaptionStr = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text1.Enter
        On Error Resume Next


        Call TextSelect(Text1)
        ' A name left in this global by the master entry screen replaces the field text once;
        ' clearing the global stops it from being applied again on the next entry.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then Text1.Text = NewPartyNameRplInOutFromMasterCalling
        NewPartyNameRplInOutFromMasterCalling = ""
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next

        Call Keyb(e)
        ' Precedence groups this as (Ctrl And A) Or F9. The party must validate before focus moves
        ' to the grid, where row 1, column 0 is selected and highlighted by hand.
        If e.Control And e.KeyCode = System.Windows.Forms.Keys.A Or e.KeyCode = System.Windows.Forms.Keys.F9 Then
            If Sk_Strvalidate(Text1, Text3, "Pcode", "Pname", "Party", G_Con, "") = True Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
            End If
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Sk_Strvalidate(Text1, Text3, "Pcode", "Pname", "Party", G_Con, "") = True Then
                ' Rows > 1 means the grid has at least one row after row 0; if it has none, Escape
                ' moves to the Close button instead.
                If MSHFlexGrid1.Rows > 1 Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                Else
                    Command4.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error GoTo Err_Renamed
        Dim SqlStr As String = String.Empty
        ' Only lowercase a to z (codes 97 to 122) are changed, so typing "abc" enters "ABC" and
        ' digits or symbols pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        Dim CaptionStr As String = String.Empty
        Dim WidthStr As String = String.Empty
        Dim VisibleStr As String = String.Empty
        Dim SqlStr1 As String = String.Empty

        If Asc(e.KeyChar) = 13 Then
            ' Enter opens the selection window when the field is blank or the name does not
            ' validate; a valid name instead lets KeyF handle Enter.
            If Text1.Text.Trim() = "" Or Sk_Strvalidate(Text1, Text3, "Pcode", "Pname", "Party", G_Con, "") = False Then
                CaptionStr = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                WidthStr = "1000,3000,3000,3000,2000,2000,2000"
                VisibleStr = "1,1,1,1,1,1,1"
                SqlStr = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Accounttype=1 Order By party.pname"
                SqlStr1 = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"
                Call Sk_MultiColSelectionWindow(Text1, SqlStr, G_Con, Me.Text2,
                                                CaptionStr, WidthStr, VisibleStr, 1, 0, Nothing,
                                                "COMPANY SELECTION WINDOW", 0, 0, SqlStr1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Strvalidate(Text1, Text3, "Pcode", "Pname", "Party", G_Con, "")
            Else
                Call KeyF(e)
            End If
        End If
        SqlStr = Nothing
        CaptionStr = Nothing
        WidthStr = Nothing
        VisibleStr = Nothing
        SqlStr1 = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text1.Leave
        On Error Resume Next


        Text1.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next

        ' Cancelling keeps focus in the party field until Sk_Strvalidate accepts the name;
        ' Command4 bypasses this because its CausesValidation is False.
        If Sk_Strvalidate(Text1, Text3, "Pcode", "Pname", "Party", G_Con, "") = False Then
            e.Cancel = True
        End If
    End Sub


    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text10.Enter
        On Error Resume Next


        Call TextSelect(Text10)
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        Call KeyF(e)
        ' KeyF runs first, then the character is replaced by whatever code KeyValidate returns for
        ' it.
        e.KeyChar = Chr(KeyValidate(Asc(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Unlike the other Leave handlers, this one has no error trap, and it applies no number
    ''' formatting to the text.
    ''' </summary>
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text10.Leave

        Text10.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text11.Enter
        On Error Resume Next


        Call TextSelect(Text11)
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = Chr(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        ' Text is reduced to a number and shown with two decimals: "12.5" becomes "12.50", and
        ' non-numeric text gives "0.00".
        Text11.Text = Format(Val(Text11.Text), "########0.00")

        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text12.Enter
        On Error Resume Next


        Call TextSelect(Text12)
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = Chr(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.Text = Format(Val(Text12.Text), "########0.00")

        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next


        ' Emptying the product name resets the product code in Text4 to "0".
        If Text2.Text.Trim() = "" Then Text4.Text = "0"
    End Sub
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        ' The same shared selection form and counter as in Load are reused, with Text5 passed as
        ' the fifth argument.
        Call Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, Me.Text2, Me.Text4, G_Con, Me.Text5, 0, 1,
                                  Nothing,
                                  P_PrdCount, Nothing, "", 0, "", "", "")
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text2.Enter
        On Error Resume Next


        Call TextSelect(Text2)
        ' Like Text1_Enter, a pending name from the product master is applied once and then
        ' cleared.
        If NewProductNameFromMasterCalling <> "" Then Text2.Text = NewProductNameFromMasterCalling
        NewProductNameFromMasterCalling = ""
        Text2.BackColor = System.Drawing.Color.Lime


    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next

        Call Keyb(e)
        ' Ctrl+A or F9 moves to the grid only after the product validates; this field has no
        ' Escape branch, unlike Text1.
        If e.Control And e.KeyCode = System.Windows.Forms.Keys.A Or e.KeyCode = System.Windows.Forms.Keys.F9 Then
            If Sk_StrvalidateProd(Text2, Text4, "Pno1", "pname", "Product", G_Con, "PNo") = True Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
            End If
        End If


    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)


        If Asc(e.KeyChar) = 13 Then
            ' Enter opens the product selection window when the field is blank or not found
            ' through Sk_StrvalidateProd; otherwise KeyF handles the key.
            If Text2.Text.Trim() = "" Or Sk_StrvalidateProd(Text2, Text4, "Pno1", "pname", "Product", G_Con, "PNo") = False Then
                Call Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, Me.Text2, Me.Text4, G_Con, Me.Text5, 0, 1,
                                  Nothing,
                                  P_PrdCount, Nothing, "", 0, "", "", "")
            Else
                Call KeyF(e)
            End If
        End If
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text2.Leave
        On Error Resume Next


        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next


        ' Focus stays in the product field until the entry validates against Product.
        If Sk_StrvalidateProd(Text2, Text4, "Pno1", "pname", "Product", G_Con, "PNo") = False Then
            e.Cancel = True
        End If
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text5.Enter
        On Error Resume Next


        Call TextSelect(Text5)
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = Chr(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text5.Leave
        On Error Resume Next

        ' Up to four decimals are kept with at least one: Val("12.3456789") shows as "12.3457" and
        ' "7" shows as "7.0".
        Text5.Text = Format(Val(Text5.Text), "########0.0###")

        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text6.Enter
        On Error Resume Next


        Call TextSelect(Text6)
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' This field goes through KeyF only; no KeyValidate filtering is applied to its
        ' characters.
        Call KeyF(e)
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text6.Leave
        On Error Resume Next

        ' Formatted with one to four decimals, like Text5.
        Text6.Text = Format(Val(Text6.Text), "########0.0###")

        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text7.Enter
        On Error Resume Next


        Call TextSelect(Text7)
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = Chr(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text7.Leave
        On Error Resume Next

        ' Formatted to two decimals, like Text11 and Text12.
        Text7.Text = Format(Val(Text7.Text), "########0.00")

        Text7.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text9.Enter
        On Error Resume Next


        Call TextSelect(Text9)
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next

        Call KeyF(e)
        e.KeyChar = Chr(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Text9.Leave
        On Error Resume Next

        ' Only the colour is reset on leave; the typed value is not reformatted.
        Text9.BackColor = System.Drawing.Color.White
    End Sub
End Class
