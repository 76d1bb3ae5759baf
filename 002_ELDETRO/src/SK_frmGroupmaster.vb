' Maintains group master records: a group number in Text1, a name in Text2, further fields, an
' optional picture, and a grid (MSHFlexGrid2) listing existing groups. On load, the next free
' number is proposed through SK_NewMultiIntSNo on column gno of table [group] over G_Con, and
' Sk_GroupGrid fills the grid. Each number change and each Text1 validation call the shared SK_
' helpers, which check, reserve and look up that number, tagging reservations with this computer's
' name. Accept (Command2) and Delete (Command1) pass the whole form to module routines and then
' reload the grid. Every input turns Lime while focused and changes colour on leave.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Partial Friend Class SK_frmGroupmaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Makes the form a child window of pms.MDIForm1 and shows that parent, so opening this form
    ''' also brings up the main container.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()
    End Sub
    Private Sub Combo1_GotFocus()
        On Error Resume Next
        ' With On Error Resume Next, any failure inside TextSelect passes silently; nearly every
        ' handler here follows the same pattern.
        TextSelect(Me.ActiveControl)
    End Sub
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Check boxes turn Lime on focus and go back to the OLE colour value &amp;HC0E0FF on leave.
    ''' </summary>
    Private Sub Check3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.Enter
        On Error Resume Next
        Check3.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' F2 jumps to the group grid and the Up arrow returns to the number box Text1; Check4, Text2
    ''' and Text4 use the same key mapping.
    ''' </summary>
    Private Sub Check3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            MSHFlexGrid2.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Check3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub
    Private Sub Check3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.Leave
        On Error Resume Next
        Check3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.Enter
        On Error Resume Next
        Check4.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Check4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            MSHFlexGrid2.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Check4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check4.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Check4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.Leave
        On Error Resume Next
        Check4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    ''' <summary>
    ''' Deletes the current group through SK_DeleteGroupno, which receives the whole form. Because
    ''' errors are resumed, getGroupDataTable still reloads the grid if the delete raises one.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        SK_DeleteGroupno(Me)
        getGroupDataTable()
    End Sub
    ''' <summary>
    ''' Buttons do the reverse of the inputs: red while focused and Lime after leaving.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' The Command17 caption is a word stacked one letter per line, and that caption holds the
    ''' image state. STRBrowse contains "&amp;", which makes B an access key. Both browse spellings
    ''' are accepted, with and without the ampersand; for example, a caption of B, R, O, W, S, E on
    ''' separate lines equals STRBrowse1 and starts a browse.
    ''' </summary>
    Private Sub Command17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Click
        Dim STRBrowse As String
        Dim STRRemove As String
        STRBrowse = "&B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
        Dim STRBrowse1 As String
        STRBrowse1 = "B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
        STRRemove = "R" & vbNewLine & "E" & vbNewLine & "M" & vbNewLine & "O" & vbNewLine & "V" & vbNewLine & "E"
        If Command17.Text = STRBrowse Or Command17.Text = STRBrowse1 Then
            ' Browsing goes through Picture1_DoubleClick, which tests the caption again and opens
            ' the file dialog.
            Picture1_DoubleClick(Picture1, New System.EventArgs())
        ElseIf Command17.Text = STRRemove Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            If txtPImagepath.Text.Trim <> "" Then
                txtRemoveimage.Text = txtPImagepath.Text
            End If
            If CObj(Picture1.BackgroundImage) = Nothing Then
                txtPImagepath.Text = ""
            End If
            If CObj(Image3.Image) = Nothing Then
                txtPImagepath.Text = ""
            End If

            ' BackgroundImage was just set to Nothing, so the caption switches back to Browse.
            If CObj(Picture1.BackgroundImage) = Nothing Then
                Command17.Text = STRBrowse
            Else
                Command17.Text = STRRemove
            End If
        End If
        STRRemove = Nothing
        STRBrowse = Nothing
        STRBrowse1 = Nothing
    End Sub
    ''' <summary>
    ''' Saves through SK_AcceptGroupno with the whole form, then reloads the grid whether or not the
    ''' save raised an error.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        SK_AcceptGroupno(Me)
        getGroupDataTable()
    End Sub
    ''' <summary>
    ''' Escape on any of the three buttons sends focus back to the number box.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim ans As MsgBoxResult
        On Error Resume Next
        ' Turning AutoValidate off first means that a failing Validating handler, such as the one
        ' on Text1, cannot keep focus and block the close.
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        ' Asks for confirmation only while Check1 is checked; otherwise the form closes at once.
        ' Chr(13) splits the prompt onto two lines.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            ans = MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If ans = MsgBoxResult.Yes Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If
        ans = 0
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub SK_frmGroupmaster_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Alt+R and Alt+F3 both run the Close button's logic, confirmation included. F1 opens help
        ' only when Ctrl is not held, so Ctrl+F1 does nothing here.
        If eventArgs.Alt And (KeyCode = System.Windows.Forms.Keys.R Or KeyCode = System.Windows.Forms.Keys.F3) Then
            Command3_Click(Command3, New System.EventArgs())
        Else
        End If
        If Not eventArgs.Control And KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If

    End Sub
    Private Sub SK_frmGroupmaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Every key typed on the form is passed to RejectValidate together with Check1. The
        ' character itself is left unchanged.
        RejectValidate(KeyAscii, Check1)
        eventArgs.KeyChar = eventArgs.KeyChar

    End Sub
    ''' <summary>
    ''' This computer's name. It goes to Sk_MultiIntNoCreatable and appears in the "reserved by"
    ''' message when a number cannot be taken.
    ''' </summary>
    Dim P_Cl As String = My.Computer.Name.ToString()
    ''' <summary>
    ''' Ensures that ResizeSelectionFormjk runs only on the first Load of this instance.
    ''' </summary>
    Private AllowResize As Boolean = True
    Private Sub SK_frmGroupmaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        If AllowResize Then
            ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        ' Proposes the next group number from column gno of [group]. Text1 leaves the tab order
        ' until Text2 is entered, so tabbing starts on the name. Command3 does not trigger
        ' validation, so Close can be clicked while Text1 holds a rejected number.
        Text1.Text = SK_NewMultiIntSNo("gno", "[group]", G_Con, Nothing, "")
        Command3.CausesValidation = False
        Text1.TabStop = False
        Sk_GroupGrid(Me)
        Dim STRBrowse, STRRemove As String
        STRBrowse = "&B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
        STRRemove = "R" & vbNewLine & "E" & vbNewLine & "M" & vbNewLine & "O" & vbNewLine & "V" & vbNewLine & "E"
        ' With no background image, CDbl of Nothing gives 0 and the caption reads Browse.
        If CDbl(CObj(Picture1.BackgroundImage)) = 0 Then
            Command17.Text = STRBrowse
        Else
            Command17.Text = STRRemove
        End If
        STRRemove = Nothing
        STRBrowse = Nothing
    End Sub
    Private Sub SK_frmGroupmaster_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' On close, the number and name boxes go through the same SK_CheckMultiIntSno call that
        ' Text1_TextChanged makes first.
        SK_CheckMultiIntSno(Text1, Text3, "gno", "groupname", "[group]", G_Con, "")
    End Sub
    Private Sub MSHFlexGrid2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Enter
        On Error Resume Next
        ' The current grid cell is Lime on entry and on each selection change, and white when the
        ' cursor leaves a cell or the grid.
        MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Leave
        On Error Resume Next
        ' Clears Label11, the label the grid's key handlers pass to Sk_Setsearchtext.
        Label11.Text = ""
        MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
        On Error Resume Next
        MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' A single click only refreshes the Command17 caption from the picture state. It never loads
    ''' or clears an image.
    ''' </summary>
    Private Sub Picture1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.Click
        On Error Resume Next
        Dim STRBrowse, STRRemove As String
        STRBrowse = "&B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
        STRRemove = "R" & vbNewLine & "E" & vbNewLine & "M" & vbNewLine & "O" & vbNewLine & "V" & vbNewLine & "E"
        If CDbl(CObj(Picture1.BackgroundImage)) = 0 Then
            Command17.Text = STRBrowse
        Else
            Command17.Text = STRRemove
        End If
        STRRemove = Nothing
        STRBrowse = Nothing
    End Sub
    ''' <summary>
    ''' A double click either browses into Picture1 or clears the images, depending on the caption.
    ''' Unlike Command17's remove branch, this path neither copies the old path to txtRemoveimage
    ''' nor changes the caption.
    ''' </summary>
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        On Error Resume Next
        Dim STRBrowse, STRRemove As String
        Dim STRBrowse1 As String
        STRBrowse = "&B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
        STRBrowse1 = "B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
        STRRemove = "R" & vbNewLine & "E" & vbNewLine & "M" & vbNewLine & "O" & vbNewLine & "V" & vbNewLine & "E"
        If Command17.Text = STRBrowse Or Command17.Text = STRBrowse1 Then
            rKIdProdGroupBrowse(Picture1)
        ElseIf Command17.Text = STRRemove Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            If Val(Picture1.BackgroundImage) = 0 Then
                txtPImagepath.Text = ""
            End If
            If Val(Image3.Image) = 0 Then
                txtPImagepath.Text = ""
            End If
        End If
        STRRemove = Nothing
        STRBrowse = Nothing
        STRBrowse1 = Nothing
    End Sub

    ''' <summary>
    ''' Each change to the number runs four helpers in a fixed order: check the number against the
    ''' name, save the number, SK_GetPrevGroupno on the form, then SK_PrevMultiIntSno with key code
    ''' 0. Text1_KeyUp repeats that last call with the real key code.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_CheckMultiIntSno(Text1, Text3, "gno", "groupname", "[group]", G_Con, "")
        SK_SavemultiIntSno(Text1, "gno", "[group]", G_Con, "")
        SK_GetPrevGroupno(Me)
        SK_PrevMultiIntSno(0, Text1, "gno", "groupname", "[group]", G_Con, Date.MinValue, "", 0)
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            MSHFlexGrid2.Focus()
        End If
        ' Escape moves to Accept when a name has been typed, otherwise to Close. For example, a
        ' Text2 of only spaces trims to "" and focus goes to Command3.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text2.Text.Trim <> "" Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = 0
        KeyF(eventArgs)
        ' If KeyValidate returns 0, the key is marked handled and never reaches the box. The key
        ' is also passed to SK_SerialNoValidate with Check2.
        KeyAscii = KeyValidate(Asc(eventArgs.KeyChar))
        SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check2)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        ' These characters are always rejected in the number: apostrophe 39, space 32, comma 44,
        ' period 46, double quote 34, semicolon 59 and colon 58. Typing "," therefore gives 44 and
        ' is dropped.
        If Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 32 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 46 Or Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 59 Or Asc(eventArgs.KeyChar) = 58 Then eventArgs.Handled = True
        KeyAscii = 0
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Passes the released key's code to SK_PrevMultiIntSno, using the same table and column
        ' arguments as the TextChanged call.
        SK_PrevMultiIntSno(KeyCode, Text1, "gno", "groupname", "[group]", G_Con, Date.MinValue, "", 0)
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' A blank number skips every check, so the field can be left empty.
        If Text1.Text.Trim = "" Then
            Exit Sub
        End If
        ' Asks whether this number can be taken by this computer. If not, the user is told, and
        ' Cancel keeps focus in Text1.
        Dim returnvalue As Boolean = Sk_MultiIntNoCreatable(Text1, "gno", "groupname", "[group]", G_Con, P_Cl, "", "")
        If Not returnvalue Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
            Cancel = True
        Else
            Dim Returnvalue2 As Boolean
            ' The number is reserved only after the creatable check passes. A failed save also
            ' cancels, and a successful one unchecks Check2.
            Returnvalue2 = SK_SavemultiIntSno(Text1, "gno", "[group]", G_Con, "")
            If Not Returnvalue2 Then
                Cancel = True
            Else
                If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        ' Cancel was copied to a local at the start, so writing it back here is what actually
        ' blocks the focus change.
        eventArgs.Cancel = Cancel
        P_Cl = Nothing
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' Each edit of the group name is passed with the grid to SK_Resetgridtext2.
        SK_Resetgridtext2(MSHFlexGrid2, Text2.Text)
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
        ' Puts Text1 back into the tab order that Load took it out of. From here on, Shift+Tab can
        ' reach the number box.
        If Text1.TabStop = False Then
            Text1.TabStop = True
        End If
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            MSHFlexGrid2.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Lowercase a to z (codes 97 to 122) become uppercase before KeyF sees the key; for
        ' example, "g" (103) becomes "G". Apostrophe 39 and comma 44 are then blocked. Text4 and
        ' txtDescription repeat this filter.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        If Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Then eventArgs.Handled = True
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.Lime
        Text4.SelectAll()
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            MSHFlexGrid2.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        If Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Then eventArgs.Handled = True
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' A double click offers the fixed list of seven rate names through Sk_SelectionwindowTx, with
    ''' Command2 as the last argument. The Enter-key path passes txtDescription instead.
    ''' </summary>
    Private Sub Text66_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.DoubleClick
        On Error Resume Next
        Dim Strrequesitionform As String = String.Empty
        Strrequesitionform = "InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate,TradeRate"
        Sk_SelectionwindowTx(Text66, Strrequesitionform, "List Of Billing On", Command2)
        Strrequesitionform = Nothing

    End Sub
    Private Sub Text66_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Enter
        On Error Resume Next
        Text66.BackColor = System.Drawing.Color.Lime
        Text66.SelectAll()
    End Sub
    Private Sub Text66_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text66.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text66_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text66.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        ' Enter (code 13) opens the same selection list when the box has text. On an empty box,
        ' the key goes to KeyF instead.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            If Text66.Text.Trim <> "" Then
                Dim Strrequesitionform As String
                Strrequesitionform = "InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate,TradeRate"
                Sk_SelectionwindowTx(Text66, Strrequesitionform, "List Of Billing On", txtDescription)
                Strrequesitionform = Nothing
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text66_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Leave
        On Error Resume Next
        ' On leave this box takes the OLE colour &HC0FFFF, not the white used by the other text
        ' boxes.
        Text66.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text66_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text66.Validating
        On Error Resume Next
        Dim STRselect As String
        ' Input is trimmed and lowercased, so " mrp " matches MRP. A blank value is accepted.
        STRselect = Text66.Text.Trim.ToLower
        If STRselect <> "" Then
            If STRselect = "InstRate".ToLower Then
            ElseIf STRselect = "MRP".ToLower Then
            ElseIf STRselect = "MSRRate".ToLower Then
            ElseIf STRselect = "NetRate".ToLower Then
            ElseIf STRselect = "PurchaseRate".ToLower Then
            ElseIf STRselect = "SaleRate".ToLower Then
            ElseIf STRselect = "TradeRate".ToLower Then
            Else
                ' Any value outside the seven rate names is refused: focus stays on Text66 until
                ' the user picks a listed name or clears the box.
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
                Text66.Focus()
                Exit Sub
            End If
        End If
        STRselect = Nothing
    End Sub
    ''' <summary>
    ''' Opens a file dialog in WArea filtered to picture types. target is late-bound and must expose
    ''' Tag and Image. Cancelling leaves FileName empty, so nothing changes.
    ''' </summary>
    Sub rKIdProdGroupBrowse(ByRef target As Object, Optional ByRef target1 As PictureBox = Nothing)
        On Error Resume Next
        Dim STRBrowse, STRRemove As String
        Dim CD1 As New OpenFileDialog
        Dim Temppath As String
        With CD1
            .InitialDirectory = WArea
            .Filter = "Pictures (*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tiff;*.tif;*.webp;*.jfif;*.svg)|*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tiff;*.tif;*.webp;*.jfif;*.svg"
            .ShowDialog()
        End With
        If CD1.FileName <> "" Then
            ' The chosen path is stored in target.Tag and in txtPImagepath. The file is then read
            ' twice with Image.FromFile: once for the target and once for Image3.
            target.Tag = CD1.FileName
            Temppath = target.Tag
            target.Image = System.Drawing.Image.FromFile(CD1.FileName)
            Image3.Image = System.Drawing.Image.FromFile(CD1.FileName)
            txtPImagepath.Text = ""
            txtPImagepath.Text = Temppath
            STRBrowse = "&B" & vbNewLine & "R" & vbNewLine & "O" & vbNewLine & "W" & vbNewLine & "S" & vbNewLine & "E"
            STRRemove = "R" & vbNewLine & "E" & vbNewLine & "M" & vbNewLine & "O" & vbNewLine & "V" & vbNewLine & "E"
            If CD1.FileName <> "" Then
                ' Once an image is loaded, the caption becomes Remove, so the next Command17 press
                ' clears it.
                Command17.Text = STRRemove
            Else
                Command17.Text = STRBrowse
            End If
        End If
        ' Releases the dialog whether or not a file was chosen.
        CD1.Dispose()

        If CDbl(target.Image) = 0 Then

        Else
            STRRemove = Nothing
            STRBrowse = Nothing
            CD1 = Nothing
            Temppath = Nothing
        End If
    End Sub
    Private Sub txtDescription_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDescription.Enter
        On Error Resume Next
        txtDescription.BackColor = System.Drawing.Color.Lime
        txtDescription.SelectAll()
    End Sub
    Private Sub txtDescription_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDescription.KeyDown
        On Error Resume Next
        ' KeyDown here is passed entirely to Keyb, as it is for Text66 and txtGrouppos.
        Keyb(eventArgs)
    End Sub
    Private Sub txtDescription_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDescription.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        If Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Then eventArgs.Handled = True
    End Sub
    Private Sub txtDescription_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDescription.Leave
        On Error Resume Next
        txtDescription.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtGrouppos_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGrouppos.Enter
        On Error Resume Next
        txtGrouppos.BackColor = System.Drawing.Color.Lime
        txtGrouppos.SelectAll()
    End Sub
    Private Sub txtGrouppos_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtGrouppos.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub txtGrouppos_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGrouppos.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' The typed character is replaced by whatever code KeyValidate returns. In Text1, by
        ' contrast, a zero result marks the key as handled.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub txtGrouppos_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGrouppos.Leave
        On Error Resume Next
        txtGrouppos.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        ' Typing in the grid sends the key code to Sk_Setsearchtext along with Text1, Label11 and
        ' Frame6, then shows Frame6.
        Sk_Setsearchtext(Me, Text1, Label11, e.keyAscii, Frame6, 0)
        Frame6.Visible = True
    End Sub
    Private Sub MSHFlexGrid2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.DblClick
        On Error Resume Next
        ' A double click follows the same search path as typing, passing 13 (the Enter code) as
        ' the key.
        Sk_Setsearchtext(Me, Text1, Label11, 13, Frame6, 0)
        Frame6.Visible = True
    End Sub
End Class
