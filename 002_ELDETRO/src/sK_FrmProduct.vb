' Maintains the product master. The header text boxes hold one product. MSHFlexGrid1 lists the
' stored products and can be edited in place through the floating Text21 box inside Picture2.
' Enter either moves on or opens a lookup window built from SQL against Unit, Taxplan, [Group] and
' Party, and Escape moves focus between sections. The number in Text1 (Product.Pno1) is checked
' and saved through the multi-user serial helpers when it changes, when it is validated and when
' the form closes. Double-clicking a grid row moves its sixteen columns into the boxes, and
' globals carry names back from the masters the buttons open.
Imports DateFormatDll

''' <summary>
''' Every handler here starts with On Error Resume Next. A statement that throws is skipped and the
''' next one runs, so a failed cast or lookup leaves its target unchanged instead of ending the
''' handler.
''' </summary>
Friend Class Sk_FrmProduct
    ''' <summary>
    ''' Accepts the current entry. A blank code box Text2 is first defaulted to the product number:
    ''' with Text1 "105" and Text2 empty, Text2 becomes "105". Sk_AcceptProductNo then receives the
    ''' log list, creation type 1 and the module title.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim Sk_UserlogArr As New List(Of PmsUtl.UserLogModel)
        Dim Sk_CreationType As Integer = 1
        Dim Sk_module As String = "Product Entry/Edit Bulk Entry"
        If Text2.Text.Trim = "" Then
            Text2.Text = Text1.Text
        End If
        Call Sk_AcceptProductNo(Sk_UserlogArr, Sk_CreationType, Sk_module)
        ' The user log is written only when Sk_AcceptProductNo left at least one entry in
        ' Sk_UserlogArr and Text1 is not blank. It receives the same creation type and module text
        ' the accept step got.
        If Sk_UserlogArr.Count > 0 AndAlso Text1.Text.Trim <> "" Then
            Call WriteUserlog(Sk_module, Text1.Text, "MASTERCREATION", "", "", "", "", "", Sk_UserlogArr, Sk_CreationType, 0)
        End If
    End Sub

    ''' <summary>
    ''' Command1 to Command4 signal focus with one OLE color on Enter and another on Leave. Command5
    ''' to Command9 do the same with named colors.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
    End Sub

    ''' <summary>
    ''' Escape from Command1 or Command2 returns focus to the product name box Text5, which feeds
    ''' grid column 0.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text5.Focus()
        End If
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Uses the default instance of SK_FrmDiscountSuppMaster, placed at the top-left corner. A
    ''' window that is still open is brought forward rather than created again.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        With SK_FrmDiscountSuppMaster
            .Left = 0
            .Top = 0
            .Show()
            .BringToFront()
        End With

    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text5.Focus()
        End If
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Asks before closing. On Yes, AutoValidate is disabled first, so the Validating handlers of
    ''' Text1, Text3, Text4, Text6, Text10 and Text11, which cancel on bad input, cannot keep the
    ''' form open.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim Ch As MsgBoxResult
        Dim CloseMessage As String
        CloseMessage = "Close ???"
        Ch = MsgBox(CloseMessage & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If Ch = vbYes Then
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        Ch = Nothing
        CloseMessage = Nothing
    End Sub

    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
    End Sub

    ''' <summary>
    ''' Escape from the Close button goes back to the first blank header box. That is Text3 (group)
    ''' if empty, otherwise Text4 (company) if empty, otherwise the product number Text1.
    ''' </summary>
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text3.Text.Trim <> "" Then
                If Text4.Text.Trim <> "" Then
                    Text1.Focus()
                Else
                    Text4.Focus()
                End If
            Else
                Text3.Focus()
            End If
        End If
    End Sub

    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Imports products through Sk_ImpProductFromExDb, handing it the open-file dialog
    ''' CommonDialog1Open and MSHFlexGrid1.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Call Sk_ImpProductFromExDb(CommonDialog1Open, MSHFlexGrid1)
    End Sub

    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Opens party entry for a new company. ToChild receives the window handles of this form and
    ''' Form16. PartyCre is set to 1 and globalPartyCtr is pointed at Text4 before the menu handler
    ''' runs, and Combo2 and TxtgroupNo on Form16 are preset after it. A name sent back arrives
    ''' through NewPartyNameRplInOutFromMasterCalling, which Text4_Enter reads.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Call ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = Text4
        MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        Form16.Combo2.Text = "COMPANY(Sundry Cre)"
        Form16.TxtgroupNo.Text = 2
    End Sub

    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' A new SK_frmGroupmaster is created on every click, so repeated clicks open further group
    ''' windows.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        Dim objGroupMaster As New SK_frmGroupmaster
        objGroupMaster.BringToFront()
        objGroupMaster.Show()
    End Sub

    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Opens the unit master through SK_MasterForm with Text6 as the target box and mode 1. The
    ''' Main object is first given the shared connection G_Con and Mytable328.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj.G_conJK = G_Con
        obj.Mytable328JK = Mytable328
        Dim UnitMaster As New PmsConversionNet4.PmsUnitMaster
        Call SK_MasterForm(Text6, UnitMaster, 1)
    End Sub

    Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Sets NewTaxNameCre to 1 and opens a new Form19 with Combo4 set to PURCHASE, targeting
    ''' Text10, whose own lists filter Taxplan on Applicablefor '2'. objTaxplan is typed Object, so
    ''' Combo4 is resolved at run time.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        NewTaxNameCre = 1
        Dim objTaxplan As Object = New Form19
        objTaxplan.Combo4.Text = "PURCHASE"
        Call SK_MasterForm(Text10, objTaxplan, 1)
    End Sub

    Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
        On Error Resume Next
        Command8.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
        On Error Resume Next
        Command8.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Same as Command8, but Combo4 is set to SALE and the target is Text11, whose lists filter on
    ''' Applicablefor '1'.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        NewTaxNameCre = 1
        Dim objTaxplan As Object = New Form19
        objTaxplan.Combo4.Text = "SALE"
        Call SK_MasterForm(Text11, objTaxplan, 1)
    End Sub

    Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.MouseHover
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Alt+R or Alt+F3 runs the Close button's handler, so the same Yes/No confirmation applies.
    ''' </summary>
    Private Sub Sk_FrmProduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        If eventArgs.Alt And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
            Call Command3_Click(Command3, New System.EventArgs())
        Else
        End If
    End Sub

    ''' <summary>
    ''' Each character typed anywhere on the form is passed as its character code, together with the
    ''' Check1 box, to RejectValidate.
    ''' </summary>
    Private Sub Sk_FrmProduct_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call RejectValidate(KeyAscii, Check1)
    End Sub
    ''' <summary>
    ''' SK_PrepareProductMasterForm runs first. Command3 is then excluded from validation, so
    ''' clicking Close never fires a cancelling Validating handler on the focused box.
    ''' productMasterCallFromOrderForm receives the finished form last.
    ''' </summary>
    Private Sub Sk_FrmProduct_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call SK_PrepareProductMasterForm()
        Command3.CausesValidation = False
        Call productMasterCallFromOrderForm(Me)

    End Sub
    ''' <summary>
    ''' After the form closes, the number in Text1 is checked once more with the same
    ''' Product/Pno1/Company arguments that Text1_TextChanged uses.
    ''' </summary>
    Private Sub Sk_FrmProduct_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        On Error Resume Next
        Call SK_CheckMultiIntSno(Text1, Text13, "Pno1", "Company", "Product", G_Con, "")
    End Sub
    ''' <summary>
    ''' Moving to another cell hides the in-grid editor panel Picture2 and highlights the new cell.
    ''' Row 0 is skipped here, as in every grid handler in this form.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        Picture2.Visible = False
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub

    ''' <summary>
    ''' Entering the grid turns TabStop back on for the header boxes and Command1, so tabbing out of
    ''' the grid reaches them again if it had been switched off.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If Text1.TabStop = False Then Text1.TabStop = True
        If Text2.TabStop = False Then Text2.TabStop = True
        If Text3.TabStop = False Then Text3.TabStop = True
        If Text4.TabStop = False Then Text4.TabStop = True
        If Text5.TabStop = False Then Text5.TabStop = True
        If Text6.TabStop = False Then Text6.TabStop = True
        If Text7.TabStop = False Then Text7.TabStop = True
        If Text8.TabStop = False Then Text8.TabStop = True
        If Text9.TabStop = False Then Text9.TabStop = True
        If Text10.TabStop = False Then Text10.TabStop = True
        If Text11.TabStop = False Then Text11.TabStop = True
        If Text17.TabStop = False Then Text17.TabStop = True
        If Text19.TabStop = False Then Text19.TabStop = True
        If Text20.TabStop = False Then Text20.TabStop = True
        If Command1.TabStop = False Then Command1.TabStop = True
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the current data row through Sk_DeleteProductNo, then restores the saved
    ''' position and refocuses the grid. By name the locals are swapped: C holds the row and R holds
    ''' the column. Nothing is deleted while row 0 is current.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim R As Integer
        Dim C As Integer
        If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
            C = MSHFlexGrid1.Row
            R = MSHFlexGrid1.Col
            If MSHFlexGrid1.Row > 0 Then
                Call Sk_DeleteProductNo(MSHFlexGrid1.Row)
            End If
            MSHFlexGrid1.Row = C
            MSHFlexGrid1.Col = R
            MSHFlexGrid1.Focus()
        End If
        ' Key code 27 is Keys.Escape. It jumps to the Close button.
        If eventArgs.keyCode = 27 Then
            Command3.Focus()
        End If
        ' Codes 37 to 40 are the arrow keys, and 33 and 34 are Page Up and Page Down. Navigating
        ' clears the type-ahead text in Label12, so the next typed letters start a new search.
        If eventArgs.keyCode = 37 Or eventArgs.keyCode = 39 Or eventArgs.keyCode = 38 Or eventArgs.keyCode = 40 Or eventArgs.keyCode = 33 Or eventArgs.keyCode = 34 Then
            Label12.Text = ""
        End If
        R = 0
        C = 0
    End Sub

    ''' <summary>
    ''' Handles Enter, Backspace and typed characters in the grid. Enter opens the in-grid editor
    ''' through SK_SetcursorForProdEdit only while Check3 is checked; with Check3 unchecked, Enter
    ''' does nothing. Escape has an empty case so it is never appended to the search text.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim J As Integer
        Dim i As Integer
        Dim Z As Integer
        Dim CallRowNo As Integer
        Select Case eventArgs.keyAscii
            Case System.Windows.Forms.Keys.Enter
                ' For columns 1 and 2, the editor opens only when Sk_ProductPackChangePermit
                ' returns False for the row's product number from column 13. Every other column
                ' opens the editor directly.
                If Check3.CheckState = 1 Then
                    If MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 2 Then

                        CallRowNo = MSHFlexGrid1.Row
                        ' If column 13 is blank or not numeric, CInt throws, Resume Next skips the
                        ' assignment and Z stays 0. The permit check then runs for number 0.
                        Z = CInt(MSHFlexGrid1.get_TextMatrix(CallRowNo, 13))

                        If Sk_ProductPackChangePermit(Z) = False Then
                            Call SK_SetcursorForProdEdit(MSHFlexGrid1, Text21, Picture2, chkCallFromOrder.Checked)
                        End If
                    Else
                        Call SK_SetcursorForProdEdit(MSHFlexGrid1, Text21, Picture2, chkCallFromOrder.Checked)
                    End If
                End If

            Case System.Windows.Forms.Keys.Escape
            ' Backspace drops the last character of the type-ahead text and searches again, so
            ' "ABC" becomes "AB". When Label12 is already empty nothing happens.
            Case System.Windows.Forms.Keys.Back
                J = Len(Trim(Label12.Text))
                If J > 0 Then
                    i = J - 1
                    Label12.Text = Strings.Left(Trim(Label12.Text), i)
                    Label12.Text = UCase(Label12.Text)
                    Call SK_Resetgridtext(MSHFlexGrid1, Label12.Text, 0, 0)
                End If
            ' Any other key is appended and the whole text is upper-cased before SK_Resetgridtext
            ' searches the grid. Typing a then b builds "AB".
            Case Else
                Label12.Text = Label12.Text & Chr(eventArgs.keyAscii)
                Label12.Text = UCase(Label12.Text)
                Call SK_Resetgridtext(MSHFlexGrid1, Label12.Text, 0, 0)

        End Select
        J = 0
        i = 0
        Z = 0
        CallRowNo = 0
    End Sub

    ''' <summary>
    ''' Resets the color EnterCell gave the cell, just before the current cell changes.
    ''' </summary>
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the grid also clears the type-ahead text, so a later visit starts a new search.
    ''' </summary>
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        Label12.Text = ""
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Scrolling hides the editor panel so an open editor does not stay on screen while the grid
    ''' moves under it.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
        On Error Resume Next
        Picture2.Visible = False
    End Sub
    ''' <summary>
    ''' Each change to the product number is checked and then saved through the multi-user serial
    ''' helpers. That includes changes made in code, such as the grid double-click loading column 13
    ''' into Text1.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        Call SK_CheckMultiIntSno(Text1, Text13, "Pno1", "Company", "Product", G_Con, "")
        Call SK_SavemultiIntSno(Text1, "Pno1", "Product", G_Con, "")
    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Escape accepts the typed number. Check6 starts as this computer's name and is passed to
    ''' Sk_MultiIntNoCreatable. If that returns False, a message showing Check6 appears and focus
    ''' stays in Text1. Otherwise a True result from SK_SavemultiIntSno clears Check2 and moves
    ''' focus to the name box Text5.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim Check6 As String
        On Error Resume Next
        Check6 = My.Computer.Name
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Sk_MultiIntNoCreatable(Text1, "Pno1", "Company", "Product", G_Con, Check6, "", "") = False Then
                MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & Check6 & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_SavemultiIntSno(Text1, "Pno1", "Product", G_Con, "") = True Then
                    If Check2.CheckState = 1 Then
                        Check2.CheckState = 0
                    End If
                    Text5.Focus()
                End If
            End If
        End If
        Check6 = Nothing
    End Sub
    ''' <summary>
    ''' Each keystroke goes to KeyF, then KeyValidate replaces the character with the code it
    ''' returns. The result and Check2 are given to SK_SerialNoValidate. Text7, Text8, Text19,
    ''' Text20 and grid columns 1 and 2 use the same KeyValidate step.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check2)
    End Sub
    ''' <summary>
    ''' Every released key is passed to SK_PrevMultiIntSno with the Product/Pno1 identifiers, with
    ''' Date.MinValue filling its date argument.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call SK_PrevMultiIntSno(KeyCode, Text1, "Pno1", "Company", "Product", G_Con, Date.MinValue, "", 0)
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.MouseHover
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Runs the same checks as Escape in Text1_KeyDown, but a failure at either step cancels
    ''' validation, so focus cannot leave Text1. Success clears Check2.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Dim Check6 As String
        On Error Resume Next
        Check6 = My.Computer.Name
        If Sk_MultiIntNoCreatable(Text1, "Pno1", "Company", "Product", G_Con, Check6, "", "") = False Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & Check6 & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            If SK_SavemultiIntSno(Text1, "Pno1", "Product", G_Con, "") = False Then
                eventArgs.Cancel = True
            Else
                If Check2.CheckState = 1 Then
                    Check2.CheckState = 0
                End If
            End If
        End If
        Check6 = Nothing
    End Sub
    ''' <summary>
    ''' Lists tax plans whose Applicablefor is 2. Text11 is passed as the box that follows the
    ''' selection.
    ''' </summary>
    Private Sub Text10_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.DoubleClick
        Dim Sk_str2 As String
        On Error Resume Next
        Sk_str2 = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
        Call Sk_Selectionwindow(Text10, Sk_str2, "TAX PLAN LIST", G_Con, Text11, 0)
        Sk_str2 = Nothing
    End Sub

    ''' <summary>
    ''' Takes a tax name sent back by the master Command8 opened, then clears the global so the name
    ''' is used once. Text11_Enter reads the same global, so whichever of the two boxes gains focus
    ''' first receives it.
    ''' </summary>
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
        If NewTaxNameFromMasterCalling <> "" Then
            Text10.Text = NewTaxNameFromMasterCalling
        End If
        NewTaxNameFromMasterCalling = ""
    End Sub

    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Character codes 97 to 122 (a to z) are upper-cased. On Enter (13), a blank name or one
    ''' SK_SNamevalidate rejects opens the Applicablefor '2' list instead of moving on. Only an
    ''' accepted name lets KeyF handle the key.
    ''' </summary>
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        Dim lstr As String
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text10.Text.Trim = "" Or SK_SNamevalidate(Text10, "Taxname", "Taxplan", G_Con) = False Then
                lstr = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                Call Sk_Selectionwindow(Text10, lstr, "TAX PLAN LIST", G_Con, Text11, 0)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        lstr = Nothing
    End Sub

    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.MouseHover
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' A False result from SK_SNamevalidate against Taxplan.Taxname cancels validation, so Text10
    ''' cannot be left holding a name it rejects.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        If SK_SNamevalidate(Text10, "Taxname", "Taxplan", G_Con) = False Then
            eventArgs.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Text11 follows the Text10 pattern throughout, but lists Applicablefor '1' plans and hands on
    ''' to Text17 after a selection.
    ''' </summary>
    Private Sub Text11_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.DoubleClick
        Dim Sk_str2 As String
        On Error Resume Next
        Sk_str2 = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
        Call Sk_Selectionwindow(Text11, Sk_str2, "TAX PLAN LIST", G_Con, Text17, 0)
        Sk_str2 = Nothing
    End Sub
    ''' <summary>
    ''' Reads and clears the same NewTaxNameFromMasterCalling global as Text10_Enter, filled after
    ''' Command9 opens the tax master.
    ''' </summary>
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime
        If NewTaxNameFromMasterCalling <> "" Then
            Text11.Text = NewTaxNameFromMasterCalling
        End If
        NewTaxNameFromMasterCalling = ""
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        Dim lstr As String
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text11.Text.Trim = "" Or SK_SNamevalidate(Text11, "Taxname", "Taxplan", G_Con) = False Then
                lstr = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                Call Sk_Selectionwindow(Text11, lstr, "TAX PLAN LIST", G_Con, Text17, 0)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        lstr = Nothing
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.MouseHover
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' A name SK_SNamevalidate rejects keeps focus in Text11, the same rule as Text10.
    ''' </summary>
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error Resume Next
        If SK_SNamevalidate(Text11, "Taxname", "Taxplan", G_Con) = False Then
            eventArgs.Cancel = True
        End If
    End Sub
    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        Text17.SelectAll()
        Text17.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Text17, Text2, Text5 and Text9 upper-case a to z and pass keys to KeyF. Unlike the lookup
    ''' boxes, they open no list on Enter and have no Validating check.
    ''' </summary>
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
        On Error Resume Next
        Text17.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text17_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.MouseHover
        On Error Resume Next
    End Sub

    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Text19 and Text20 feed grid columns 6 and 7 and filter keystrokes through KeyValidate, like
    ''' Text7 and Text8.
    ''' </summary>
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text19_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.MouseHover
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Text2 holds the product code (grid column 12). Command1_Click copies Text1 into it when it
    ''' is left blank.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If

        Call KeyF(eventArgs)
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.MouseHover
        On Error Resume Next
    End Sub
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Text20.SelectAll()
        Text20.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Opens the lookup for the current column: 11 units, 8 tax plans with Applicablefor 2, 9 tax
    ''' plans with Applicablefor 1, 10 groups, 3 non-supplier companies with accounttype 2. For
    ''' units, groups and companies the chosen name is then rechecked by SK_Strvalidate with Text18
    ''' as its companion box. Other columns do nothing.
    ''' </summary>
    Private Sub Text21_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.DoubleClick
        Dim Sk_str2 As String
        On Error Resume Next
        If MSHFlexGrid1.Col = 11 Then

            Sk_str2 = "Select Unitname As B From Unit Order By Unitname"
            Call Sk_Selectionwindow(Text21, Sk_str2, "UNIT LIST", G_Con, Text21, 0)
            Call SK_Strvalidate(Text21, Text18, "Unitno", "Unitname", "Unit", G_Con, "")
        ElseIf MSHFlexGrid1.Col = 8 Then
            Sk_str2 = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
            Call Sk_Selectionwindow(Text21, Sk_str2, "TAX PLAN LIST", G_Con, Text21, 0)
        ElseIf MSHFlexGrid1.Col = 9 Then
            Sk_str2 = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
            Call Sk_Selectionwindow(Text21, Sk_str2, "TAX PLAN LIST", G_Con, Text21, 0)
        ElseIf MSHFlexGrid1.Col = 10 Then
            Sk_str2 = "Select Groupname As B From [Group] Order By Groupname"
            Call Sk_Selectionwindow(Text21, Sk_str2, "GROUP LIST", G_Con, Text21, 0)
            Call SK_Strvalidate(Text21, Text18, "Gno", "Groupname", "[Group]", G_Con, "")
        ElseIf MSHFlexGrid1.Col = 3 Then
            Sk_str2 = "Select pname As B From Party Where accounttype = (2) And Supplier = false Order By pname"
            Call Sk_Selectionwindow(Text21, Sk_str2, "COMPANY LIST", G_Con, Text21, 0)
            Call SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
        End If
        Sk_str2 = Nothing

    End Sub

    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
    End Sub

    ''' <summary>
    ''' Escape abandons the cell edit without writing the grid. The editor panel is hidden and focus
    ''' returns to the grid.
    ''' </summary>
    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next

        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Picture2.Visible = False
            MSHFlexGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits the in-grid edit on Enter. Columns 1 and 2 take KeyValidate-filtered keys; the
    ''' others are upper-cased. A lookup column with a valid name writes the cell, saves through
    ''' SK_ModifyProductNo and closes the editor. A blank or unknown name opens the list and writes
    ''' the cell only if the pick validates, without saving or closing, so a second Enter is needed
    ''' to commit.
    ''' </summary>
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        Dim J As Integer
        Dim Sk_str As String
        Dim CallRowNo As Integer
        On Error Resume Next
        If MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 2 Then
            eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        Else
            If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
                eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
            End If
        End If
        If Asc(eventArgs.KeyChar) = 13 Then

            ' The row is captured once, so every write below targets the row the edit started on.
            CallRowNo = MSHFlexGrid1.Row

            ' Unit column. Besides the name, hidden column 15 receives Val of Text18, the
            ' companion box given to SK_Strvalidate. With a valid unit and Text18 "3", column 15
            ' holds 3, the value the grid double-click later loads into Text16.
            If MSHFlexGrid1.Col = 11 Then

                If Text21.Text.Trim = "" Or SK_Strvalidate(Text21, Text18, "Unitno", "Unitname", "Unit", G_Con, "") = False Then
                    Sk_str = "Select Unitname As B From Unit Order By Unitname"
                    Call Sk_Selectionwindow(Text21, Sk_str, "UNIT LIST", G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Unitno", "Unitname", "Unit", G_Con, "") = True Then
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 11, Text21.Text)
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 15, Val(Text18.Text))
                    End If
                Else

                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 11, Text21.Text)
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 15, Val(Text18.Text))
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 8 Then
                If Text21.Text.Trim = "" Or SK_SNamevalidate(Text21, "Taxname", "Taxplan", G_Con) = False Then
                    Sk_str = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                    Call Sk_Selectionwindow(Text21, Sk_str, "TAX PLAN LIST", G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_SNamevalidate(Text21, "Taxname", "Taxplan", G_Con) = True Then
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 8, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 8, Text21.Text)
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 9 Then
                If Text21.Text.Trim = "" Or SK_SNamevalidate(Text21, "Taxname", "Taxplan", G_Con) = False Then
                    Sk_str = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                    Call Sk_Selectionwindow(Text21, Sk_str, "TAX PLAN LIST", G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_SNamevalidate(Text21, "Taxname", "Taxplan", G_Con) = True Then
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 9, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 9, Text21.Text)
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 10 Then
                If Text21.Text.Trim = "" Or SK_Strvalidate(Text21, Text18, "Gno", "Groupname", "[Group]", G_Con, "") = False Then
                    Sk_str = "Select Groupname As B From [Group] Order By Groupname"
                    Call Sk_Selectionwindow(Text21, Sk_str, "GROUP LIST", G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Gno", "Groupname", "[Group]", G_Con, "") = True Then
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 10, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 10, Text21.Text)
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 3 Then
                If Text21.Text.Trim = "" Or SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = False Then
                    Sk_str = "Select pname As B From Party Where accounttype = (2) And Supplier = false Order By pname"
                    Call Sk_Selectionwindow(Text21, Sk_str, "COMPANY LIST", G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 14, Val(Text18.Text))
                        MSHFlexGrid1.set_TextMatrix(CallRowNo, 3, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 3, Text21.Text)
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, 14, Val(Text18.Text))
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 12 Then
                If SK_DuplicateProdCode(Text21.Text, MSHFlexGrid1.get_TextMatrix(CallRowNo, 13)) = True Then
                    MsgBox("Duplicate Product Code Not Allowed ???", MsgBoxStyle.Information)
                    Text21.Focus()
                Else
                    J = MSHFlexGrid1.Col
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, J, Text21.Text)
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 0 Then
                If SK_DplRecord("Pno1", "Pname", "Product", MSHFlexGrid1.get_TextMatrix(CallRowNo, 13), Text21.Text, G_Con) = True Then
                    MsgBox("Duplicate Product Name Not Allowed ???", MsgBoxStyle.Information)
                    Text21.Focus()
                Else
                    J = MSHFlexGrid1.Col
                    MSHFlexGrid1.set_TextMatrix(CallRowNo, J, Text21.Text)
                    Call SK_ModifyProductNo()
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            Else
                J = MSHFlexGrid1.Col
                MSHFlexGrid1.set_TextMatrix(CallRowNo, J, Text21.Text)
                Call SK_ModifyProductNo()
                Picture2.Visible = False
                MSHFlexGrid1.Focus()
            End If
        End If
        J = 0
        Sk_str = Nothing
        CallRowNo = 0
    End Sub
    ''' <summary>
    ''' Leaving the editor clears the grid's type-ahead text.
    ''' </summary>
    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Label12.Text = ""
    End Sub
    ''' <summary>
    ''' Lists groups and hands on to Text4. The pick is then rechecked so the companion box Text15
    ''' is updated through SK_Strvalidate.
    ''' </summary>
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        Dim Sk_str1 As String
        On Error Resume Next
        Sk_str1 = "Select Groupname As B From [Group] Order By Groupname"
        Call Sk_Selectionwindow(Text3, Sk_str1, "GROUP LIST", G_Con, Text4, 0)
        Call SK_Strvalidate(Text3, Text15, "Gno", "Groupname", "[Group]", G_Con, "")
        Sk_str1 = Nothing

    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape moves to Text1 only when the group is blank or SK_Strvalidate accepts it. An unknown
    ''' group keeps focus here.
    ''' </summary>
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim Check7 As Boolean
        Dim Check8 As Boolean
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Check7 = Text3.Text.Trim = ""
            Check8 = SK_Strvalidate(Text3, Text15, "Gno", "Groupname", "[Group]", G_Con, "")
            If Check7 = True Or Check8 = True Then
                Text1.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' On Enter, a blank or unrecognised group opens the group list and then revalidates. Only a
    ''' valid group lets KeyF handle the key.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        Dim Check9 As Boolean
        Dim Check10 As Boolean
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        Dim SK_str1 As String
        If Asc(eventArgs.KeyChar) = 13 Then
            Check9 = Text3.Text.Trim = ""
            Check10 = SK_Strvalidate(Text3, Text15, "Gno", "Groupname", "[Group]", G_Con, "")
            If Check9 = True Or Check10 = False Then
                SK_str1 = "Select Groupname As B From [Group] Order By Groupname"
                Call Sk_Selectionwindow(Text3, SK_str1, "GROUP LIST", G_Con, Text4, 0)
                Call SK_Strvalidate(Text3, Text15, "Gno", "Groupname", "[Group]", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        SK_str1 = Nothing
    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' A group SK_Strvalidate rejects cancels validation, so Text3 cannot be left with an unknown
    ''' group.
    ''' </summary>
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        If SK_Strvalidate(Text3, Text15, "Gno", "Groupname", "[Group]", G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Text9 mirrors Text4 on every change. The grid double-click sets Text4 before Text9, so
    ''' column 4 then overwrites the copied company name.
    ''' </summary>
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        Text9.Text = Text4.Text
    End Sub
    ''' <summary>
    ''' Multi-column company picker. The seven selected columns match the seven headings, seven
    ''' widths and seven flags, so all four lists must change together. Only parties with
    ''' accounttype 2 that are not suppliers appear, the same filter grid column 3 uses, and Text1
    ''' is passed as the next box.
    ''' </summary>
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        Dim Sk_str1 As String
        Dim Sk_str2 As String
        Dim Sk_str3 As String
        Dim Sk_str4 As String
        On Error Resume Next
        Sk_str2 = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Sk_str3 = "1000,3000,3000,3000,2000,2000,2000"
        Sk_str4 = "1,1,1,1,1,1,1"
        Sk_str1 = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where party.accounttype = (2) And Party.Supplier = false Order By party.pname"
        Call Sk_MultiColSelectionWindow(Text4, Sk_str1, G_Con, Text1, Sk_str2, Sk_str3, Sk_str4, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text4, Text14, "Pcode", "Pname", "Party", G_Con, "")
        Sk_str1 = Nothing
        Sk_str2 = Nothing
        Sk_str3 = Nothing
        Sk_str4 = Nothing

    End Sub

    ''' <summary>
    ''' Takes a company name sent back by the party screen Command5 opened, then clears the global
    ''' so it is applied once.
    ''' </summary>
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text4.Text = NewPartyNameRplInOutFromMasterCalling
        End If
        NewPartyNameRplInOutFromMasterCalling = ""
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter with a blank or unknown company opens the same picker as a double-click and
    ''' revalidates against Party with Text14 as companion. Only a valid name lets KeyF handle the
    ''' key.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        Dim Sk_str1 As String
        Dim Sk_str2 As String
        Dim Sk_str3 As String
        Dim Sk_str4 As String
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If

        If Asc(eventArgs.KeyChar) = 13 Then
            If Text4.Text.Trim = "" Or SK_Strvalidate(Text4, Text14, "Pcode", "Pname", "Party", G_Con, "") = False Then
                Sk_str2 = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Sk_str3 = "1000,3000,3000,3000,2000,2000,2000"
                Sk_str4 = "1,1,1,1,1,1,1"
                Sk_str1 = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where party.accounttype = (2) And Party.Supplier = false Order By party.pname"
                Call Sk_MultiColSelectionWindow(Text4, Sk_str1, G_Con, Text1, Sk_str2, Sk_str3, Sk_str4, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text4, Text14, "Pcode", "Pname", "Party", G_Con, "")

            Else
                Call KeyF(eventArgs)
            End If
        End If
        Sk_str1 = Nothing
        Sk_str2 = Nothing
        Sk_str3 = Nothing
        Sk_str4 = Nothing
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' A company SK_Strvalidate rejects cancels validation, so Text4 cannot be left with an unknown
    ''' party.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If SK_Strvalidate(Text4, Text14, "Pcode", "Pname", "Party", G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Typing a product name searches the grid live through SK_Resetgridtext, the same call the
    ''' grid's type-ahead uses. The grid double-click fires it too when it loads column 0 into
    ''' Text5.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        Call SK_Resetgridtext(MSHFlexGrid1, Text5.Text, 0, 0)
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape from the name box moves into the grid.
    ''' </summary>
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
        End If
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Lists units and hands on to Text7. The pick is then rechecked so the companion box Text16 is
    ''' updated through SK_Strvalidate.
    ''' </summary>
    Private Sub Text6_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.DoubleClick
        Dim Sk_str2 As String
        On Error Resume Next
        Sk_str2 = "Select Unitname As B From Unit Order By Unitname"
        Call Sk_Selectionwindow(Text6, Sk_str2, "UNIT LIST", G_Con, Text7, 0)
        Call SK_Strvalidate(Text6, Text16, "Unitno", "Unitname", "Unit", G_Con, "")
        Sk_str2 = Nothing
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Ctrl+A jumps into the grid at the first data row, column 0, painted yellow. This happens
    ''' only when the grid has a data row (Rows &gt; 1) and the unit is blank or valid. Inside this
    ''' method the locals Check3 and Check4 hide the form's Check3 box, and Keyb runs afterwards for
    ''' every key.
    ''' </summary>
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        Dim Check3 As Boolean
        Dim Check4 As Boolean

        On Error Resume Next
        If eventArgs.Control = True And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                Check3 = Text6.Text.Trim = ""
                Check4 = SK_Strvalidate(Text6, Text16, "Unitno", "Unitname", "Unit", G_Con, "")
                If Check3 = True Or Check4 = True Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow

                End If
            End If
        End If
        Call Keyb(eventArgs)

    End Sub

    ''' <summary>
    ''' The locals Check1 and Check2 hide the form's Check1 and Check2 boxes here. Enter with a
    ''' blank or unknown unit opens the unit list; otherwise KeyF handles the key.
    ''' </summary>
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        Dim Check1 As Boolean
        Dim Check2 As Boolean
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If
        Dim Sk_str1 As String
        If Asc(eventArgs.KeyChar) = 13 Then
            Check1 = Text6.Text.Trim = ""
            Check2 = SK_Strvalidate(Text6, Text16, "Unitno", "Unitname", "Unit", G_Con, "")
            If Check1 = True Or Check2 = False Then
                Sk_str1 = "Select Unitname As B From Unit Order By Unitname"
                Call Sk_Selectionwindow(Text6, Sk_str1, "UNIT LIST", G_Con, Text7, 0)
                Call SK_Strvalidate(Text6, Text16, "Unitno", "Unitname", "Unit", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        Sk_str1 = Nothing
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' A unit SK_Strvalidate rejects cancels validation, so Text6 cannot be left with an unknown
    ''' unit.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        If SK_Strvalidate(Text6, Text16, "Unitno", "Unitname", "Unit", G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Text7 and Text8 feed grid columns 1 and 2, which the in-grid editor filters with the same
    ''' KeyValidate step.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next
        Text7.BackColor = System.Drawing.Color.White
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

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.White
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

    ''' <summary>
    ''' Text9 is normally filled from Text4 by Text4_TextChanged but can be edited here, upper-cased
    ''' like the other text boxes.
    ''' </summary>
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper()
        End If

        Call KeyF(eventArgs)
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Detaches the grid's recordset and requests a full garbage collection before the close
    ''' completes. FormClosed runs after this and rechecks Text1.
    ''' </summary>
    Private Sub Sk_FrmProduct_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        MSHFlexGrid1.Recordset = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Loads the clicked data row into the boxes by column: 0 Text5, 1 Text7, 2 Text8, 3 Text4, 4
    ''' Text9, 5 Text17, 6 Text19, 7 Text20, 8 Text10, 9 Text11, 10 Text3, 11 Text6, 12 Text2, 13
    ''' Text1, 14 Text14, 15 Text16. The index is read once because these assignments fire
    ''' TextChanged handlers, such as the Text5 search and the Text1 save.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(sender As Object, e As EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Dim SK_Rowindexc As Integer = MSHFlexGrid1.Row

        If SK_Rowindexc > 0 Then
            Text5.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 0)
            Text7.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 1)
            Text8.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 2)
            Text4.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 3)
            Text9.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 4)
            Text17.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 5)
            Text19.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 6)
            Text20.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 7)
            Text10.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 8)
            Text11.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 9)
            Text3.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 10)
            Text6.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 11)
            Text2.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 12)
            Text1.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 13)
            Text14.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 14)
            Text16.Text = MSHFlexGrid1.get_TextMatrix(SK_Rowindexc, 15)
            ' Moving the row to the last position and cutting the row count by one drops it from
            ' the grid. With Rows 10 and row 3 clicked, row 3 moves to index 9, later rows shift
            ' up, and Rows becomes 9.
            MSHFlexGrid1.set_RowPosition(SK_Rowindexc, MSHFlexGrid1.Rows - 1)
            MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
            Text5.Focus()
        End If

    End Sub
End Class
