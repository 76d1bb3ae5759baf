' Event handlers for a stock-shortage entry form. They cover deleting the current transaction,
' opening the master and product-entry screens, and keeping a set of parallel list boxes in step
' from the keyboard. They also copy a product row chosen in a popup grid into the entry fields and
' colour fields as focus moves. Most handlers begin with On Error Resume Next, so a failing
' statement is skipped and execution carries on with the next one. The delete path needs its steps
' in order: confirm with the user, run ShortageDelete, write the user log with the same usrLog
' list, delete the multi-unit rows, then reload the same transaction number through ShortageLoad.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.OleDb
Imports System.Linq
Imports Newtonsoft.Json.Linq
Partial Friend Class Form3105
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Asks for confirmation, then deletes the transaction whose number is in Text5 and redisplays
    ''' the form for that same number. Because errors are resumed, a failed step does not stop the
    ''' later ones.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim dblTransNo As Integer
        Dim ds1 As MsgBoxResult
        Dim msgstr As String = String.Empty
        Dim msgstr1 As String = String.Empty
        Dim nstyle As MsgBoxStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        Dim usrLog As New List(Of UserLogModel)()
        msgstr1 = Command5.Text.Trim
        ' Mid from position 2 drops the caption's first character. For example, "&Delete" gives
        ' the prompt "    Delete !!! ", a carriage return, then "Are You Sure ?".
        msgstr = Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Are You Sure ?"
        ds1 = MsgBox(msgstr, nstyle)
        If ds1 = vbYes Then
            ' JK_DeleteAll receives the transaction number, the "shortage" table name and this
            ' window's handle. It is skipped while Command2's caption is "&Accept".
            If Command2.Text <> "&Accept" Then
                pmsessgballShortage.JK_DeleteAll(Text5.Text, "shortage", Me.Handle.ToInt32.ToString)
            End If
            ' With Option Strict Off, the text converts implicitly to Integer. If the text is not
            ' numeric, the conversion error is resumed and dblTransNo stays 0 in the log entry.
            dblTransNo = Text5.Text
            ' The same usrLog list is passed to ShortageDelete and then to WriteUserlog_Thread, so
            ' anything ShortageDelete adds to the list reaches the log. That is why the delete
            ' must run first.
            Call ShortageDelete(Me, usrLog)
            Call WriteUserlog_Thread("Stock Shortage Delete", dblTransNo, "SHORTAGE", Val(Text12.Text), "", "", "", "", usrLog, 3, 3601)
            Dim objMUnit As New pmsClsMultiUnit_UC()
            ' Removes the multi-unit rows held in dtMUnitShortage for this transaction number,
            ' under code 3601, which is also the code given to the user log.
            objMUnit.dmDeleteMultiUnit(dtMUnitShortage, Text5.Text, 3601, 1, False)
            Dim lastinvno As Integer
            ' The number is saved before both boxes are cleared. Clearing and then restoring makes
            ' each box's text change twice, ending on the original number.
            lastinvno = Text5.Text
            Text78.Text = "" : Text5.Text = ""
            Text78.Text = lastinvno : Text5.Text = lastinvno
            ' Other-info data is saved with mode 2 and then read back with mode 1, but only while
            ' cmdAddlInfo is visible.
            If cmdAddlInfo.Visible Then Call asSaveOtherInfoForm(pmsFrmOtherInfoShortage, Text5.Text, "SHORTAGE", 2)
            If cmdAddlInfo.Visible Then Call asReadOtherInfoForm(pmsFrmOtherInfoShortage, Text5.Text, "SHORTAGE", 1)
            Call ShortageLoad(Me) : lastinvno = 0
        End If
        dblTransNo = 0 : ds1 = Nothing : msgstr = Nothing : msgstr1 = Nothing : nstyle = Nothing
    End Sub
    ''' <summary>
    ''' Opens the godown master through SK_MasterForm, passing Command6 as the caller and mode 1.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        Dim FrmMaster1OBJ As New PmsConversionNet4.Main
        Dim FrmMaster2OBJ As New PmsConversionNet4.pmsgodownmaster
        FrmMaster1OBJ.G_conJK = G_Con
        FrmMaster1OBJ.Mytable328JK = Mytable328
        SK_G_Mod_Globalfunction.SK_MasterForm(Command6, FrmMaster2OBJ, 1)
        FrmMaster1OBJ = Nothing : FrmMaster2OBJ = Nothing
    End Sub
    ''' <summary>
    ''' While Command6 has focus, Combo2 is raised above it and the button turns red. Leaving
    ''' restores lime and sends Combo2 back.
    ''' </summary>
    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Combo2.BringToFront()
        Command6.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Combo2.SendToBack()
        Command6.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Both globals must be set before the MDI product-entry menu handler is called directly,
    ''' because that handler runs at once in this call.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        ProductCre = 1
        globalPrdCtr = TextPrd
        Call MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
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
    ''' Converts the click point to twips and back, then forwards it to the form's MouseDown. A
    ''' right-click on this button therefore opens the same favourites menu as a right-click on the
    ''' form.
    ''' </summary>
    Private Sub Command7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseDown
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Me.Form3105_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
    End Sub
    ''' <summary>
    ''' Check9 and Check8 are cleared every time the form is activated, not only on first load.
    ''' </summary>
    Private Sub Form3105_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Form3105_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 opens help unless Ctrl is held. Alt+R and Alt+F3 both act as a click on Command3.
        If eventArgs.Control = False And KeyCode = System.Windows.Forms.Keys.F1 Then GlobalHelpLauncher.ShowCurrentHelp(Me)
        If eventArgs.Alt = True And (KeyCode = System.Windows.Forms.Keys.R Or KeyCode = System.Windows.Forms.Keys.F3) Then
            Call Command3_Click(Command3, New System.EventArgs())
        Else
        End If
    End Sub
    Private Sub Form3105_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Shift+F5 shows Frame7 and disables Frame2 and Frame5, so input is confined to Frame7
        ' starting at Check1.
        If eventArgs.Shift = True And KeyCode = System.Windows.Forms.Keys.F5 Then
            Frame7.Visible = True
            Check1.Focus() : Frame2.Enabled = False : Frame5.Enabled = False
        End If
        ' Runs on every key release on the form, whatever the key.
        Sk_RevalidateProdSelection(Me, TextPrd, Check8)
    End Sub
    Private Sub Form3105_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ProdListObj As Object
        Dim tmpData() As DataRow
        On Error Resume Next
        ' The date mask is month/year by default, or day/month/year when UseDateInDMY is set. This
        ' matches the formats written into Text21 from the product grid.
        Text21.Mask = If(UseDateInDMY = False, "##/####", "##/##/####")
        With Command3
            ' Command3 does not trigger validation. Clicking it while Text12 holds non-numeric
            ' text therefore works instead of being blocked by Text12_Validating.
            .CausesValidation = False
        End With
        Me.Width = MDIForm1.Width
        Me.Height = MDIForm1.Height
        Me.Top = MDIForm1.Top
        Me.Left = MDIForm1.Left
        ' The product count is reset before asBrowsProduct, which receives P_PrdCount.
        P_PrdCount = 0
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ProdListObj = asBrowsProduct("SHORTAGE", P_ProdForm, TextPrd, Text70, Text13, Text13, P_PrdCount, 1, False, "", "SHORTAGE", "", 0, Nothing, "")
        Text5.TabStop = False
        MSHFlexGrid1.Visible = False : MSHFlexGrid2.Visible = False
        tmpData = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        ' useMultiUnit is set only when the USECOMPOUNDUNIT parameter row exists; otherwise it
        ' keeps its previous value. A non-numeric FieldValue1 gives 0 through Val.
        If tmpData.Length > 0 Then useMultiUnit = Val(tmpData(0).Item("FieldValue1").ToString)
        ProdListObj = Nothing
        Call asResizeForm(Me, False, 0, 0)
    End Sub
    Private Sub Form3105_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Stock Shortage", "mnusetsht_Click", "MDI")
        End If
    End Sub
    Private Sub Form3105_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Passes the two transaction-number boxes, the "invno" field, the "shortage" table, Db and
        ' this window's handle to SK_CheckMultiStrSnoDAO before any drill-down handling.
        Call SK_CheckMultiStrSnoDAO(Text5, Text78, "invno", "", "shortage", Db, Me.Handle.ToInt32.ToString)
        If drildownvar = True Then
            ' When closing a drill-down view, either the modified stack is uploaded and the flag
            ' cleared, or the stack pointer moves back one step. In the second case, the form
            ' stored at DispRecord(DispStack, 1) is brought forward maximized.
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                If drildownvar = True Then
                    DispStack = DispStack - 1
                    Dim drildownfrm As Form
                    drildownfrm = DispRecord(DispStack, 1)
                    drildownfrm.BringToFront() : drildownfrm.WindowState = System.Windows.Forms.FormWindowState.Maximized : chkvar = True
                End If
            End If
        End If
    End Sub
    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        On Error Resume Next
        Call ShortageListProdAddUp(Me)
    End Sub
    Private Sub List1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Enter
        On Error Resume Next
        ' Acts only when an item past the first is selected. Then every parallel list goes back to
        ' row 0 and Label59 shows List1's first item. At index 0 or -1, nothing changes.
        If List1.SelectedIndex > 0 Then
            List1.SelectedIndex = 0
            List2.SelectedIndex = 0 : List3.SelectedIndex = 0 : List4.SelectedIndex = 0
            List8.SelectedIndex = 0 : List5.SelectedIndex = 0 : List6.SelectedIndex = 0
            List7.SelectedIndex = 0 : List12.SelectedIndex = 0 : List17.SelectedIndex = 0 : List21.SelectedIndex = 0
            Label59.Text = VB6.GetItemString(List1, 0)
        End If
    End Sub
    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        Dim lst As Integer
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' The sibling lists and lstproductPos are moved to match the row List1 moves to, keeping
        ' the columns aligned. For example, from row 2, Down sets them all to 3. At the last row,
        ' lst + 1 is out of range, each assignment errors and is resumed, and the siblings and
        ' Label59 keep their rows.
        If KeyCode = System.Windows.Forms.Keys.Down Then
            lst = List1.SelectedIndex
            List3.SelectedIndex = lst + 1 : List7.SelectedIndex = lst + 1 : List4.SelectedIndex = lst + 1
            List8.SelectedIndex = lst + 1 : List2.SelectedIndex = lst + 1 : List5.SelectedIndex = lst + 1
            List12.SelectedIndex = lst + 1 : List17.SelectedIndex = lst + 1 : List6.SelectedIndex = lst + 1
            List21.SelectedIndex = lst + 1
            lstproductPos.SelectedIndex = lst + 1
            Label59.Text = VB6.GetItemString(List1, lst + 1)
        End If
        ' On Up from row 0, the siblings get index -1, which clears their selection. GetItemString
        ' with -1 fails and is resumed, so Label59 keeps its old text.
        If KeyCode = System.Windows.Forms.Keys.Up Then
            lst = List1.SelectedIndex
            List3.SelectedIndex = lst - 1 : List7.SelectedIndex = lst - 1 : List4.SelectedIndex = lst - 1
            List8.SelectedIndex = lst - 1 : List2.SelectedIndex = lst - 1 : List5.SelectedIndex = lst - 1
            List12.SelectedIndex = lst - 1 : List17.SelectedIndex = lst - 1 : List6.SelectedIndex = lst - 1
            List21.SelectedIndex = lst - 1
            lstproductPos.SelectedIndex = lst - 1
            Label59.Text = VB6.GetItemString(List1, lst - 1)
        End If
        ' Ctrl+A, or F9 without Shift, returns focus to the product box.
        If (KeyCode = System.Windows.Forms.Keys.A And eventArgs.Control = True) Or (KeyCode = System.Windows.Forms.Keys.F9 And eventArgs.Shift = False) Then
            TextPrd.Focus()
        End If
        lst = Nothing
    End Sub
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        On Error Resume Next
        ' Enter adds the selected product through ShortageListProdAddUp. Esc goes to Command2 when
        ' the list has items, otherwise to Command3.
        If Asc(eventArgs.KeyChar) = 13 Then
            Call ShortageListProdAddUp(Me)
        Else
            If Asc(eventArgs.KeyChar) = 27 Then
                If List1.Items.Count > 0 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        Dim KeyCode As Short = eventArgs.keyCode
        Dim Shift As Short = eventArgs.shift
        On Error Resume Next
        ' Esc without Shift hides the grid and unlocks both TextPrd and Text8. Focus goes to
        ' whichever was read-only, with TextPrd checked first. If both were locked, TextPrd gets
        ' focus and the second block is skipped because Text8 is already unlocked.
        If KeyCode = 27 And Shift = 0 Then
            If TextPrd.ReadOnly = True Then
                TextPrd.ReadOnly = False
                TextPrd.Focus()
                If Text8.ReadOnly = True Then Text8.ReadOnly = False
            End If
            If Text8.ReadOnly = True Then
                Text8.ReadOnly = False
                Text8.Focus()
                If TextPrd.ReadOnly = True Then TextPrd.ReadOnly = False
            End If
            If TextPrd.ReadOnly = True Then TextPrd.ReadOnly = False
            MSHFlexGrid1.Visible = False
        End If
    End Sub
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        Dim KeyCode As Short = eventArgs.keyCode
        Dim Shift As Short = eventArgs.shift
        On Error Resume Next
        ' Esc without Shift hides the grid and puts focus back in the product box.
        If KeyCode = 27 And Shift = 0 Then
            TextPrd.Focus() : MSHFlexGrid2.Visible = False
        End If
    End Sub
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        Dim KeyAscii As Short = eventArgs.keyAscii
        On Error Resume Next
        Dim newprodname, oldprodname As String
        Dim CurProdCord, CurSelVal As Object
        Dim Row1, curCol As Integer
        oldprodname = String.Empty : newprodname = String.Empty
        ' Enter reads the current row. Column 0 holds the product code, and a code of 0 or less,
        ' such as a blank row, exits without changes.
        If KeyAscii = 13 Then
            curCol = 0
            MSHFlexGrid2.Col = curCol
            Row1 = MSHFlexGrid2.Row
            CurSelVal = Val(MSHFlexGrid2.Text)
            If CurSelVal <= 0 Then Exit Sub
            CurProdCord = MSHFlexGrid2.get_TextMatrix(Row1, 0)
            If Val(CurProdCord) > 0 Then
                ' Positions Mytable8 on the chosen code. The name goes into TextPrd and the code
                ' into TextPrd.AccessibleDescription.
                Mytable8.Seek("=", Val(CurProdCord))
                oldprodname = MSHFlexGrid2.get_TextMatrix(Row1, 1)
                newprodname = oldprodname + "   " + CurProdCord
                TextPrd.Text = oldprodname
                TextPrd.AccessibleDescription = CurProdCord
                ' When the useexpdate parameter is on, column 3 holds the expiry date and every
                ' later field sits one column further right. For example, PurchaseRate is column 6
                ' here but column 5 in the other branch.
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    ' The date format follows UseDateInDMY, matching the Text21 mask set at load.
                    Text21.Text = Format(MSHFlexGrid2.get_TextMatrix(Row1, 3), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
                    Text13.Text = MSHFlexGrid2.get_TextMatrix(Row1, 4)
                    Text43.Text = Val(MSHFlexGrid2.get_TextMatrix(Row1, 9))
                    ' Combo3 chooses which grid rate column is copied into Text8.
                    If Combo3.Text = "PurchaseRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 6)))
                    ElseIf Combo3.Text = "NetRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 13)))
                    ElseIf Combo3.Text = "TradeRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 7)))
                    ElseIf Combo3.Text = "SaleRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 8)))
                    ElseIf Combo3.Text = "MSRRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 11)))
                    ElseIf Combo3.Text = "InstRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 10)))
                    ElseIf Combo3.Text = "MRP" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 9)))
                    End If
                Else
                    Text13.Text = MSHFlexGrid2.get_TextMatrix(Row1, 3)
                    ' Without expiry dates, column 8 feeds both Text43 and the MRP rate. In this
                    ' branch MRP is formatted with two decimals instead of DecimalUpto24Num.
                    Text43.Text = Val(MSHFlexGrid2.get_TextMatrix(Row1, 8))
                    If Combo3.Text = "PurchaseRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 5)))
                    ElseIf Combo3.Text = "NetRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 12)))
                    ElseIf Combo3.Text = "TradeRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 6)))
                    ElseIf Combo3.Text = "SaleRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 7)))
                    ElseIf Combo3.Text = "MSRRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 10)))
                    ElseIf Combo3.Text = "InstRate" Then
                        Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(Row1, 9)))
                    ElseIf Combo3.Text = "MRP" Then
                        Text8.Text = Format(Val(MSHFlexGrid2.get_TextMatrix(Row1, 8)), "#######0.00")
                    End If
                End If
                ' The grid's structure is cleared after the values are copied, so it must be
                ' refilled before it is shown again.
                MSHFlexGrid2.ClearStructure()
            Else
            End If
            ' A valid code moves focus on to Text23. Otherwise focus returns to the product box.
            ' The grid is hidden in both cases.
            If Val(CurProdCord) > 0 Then
                Text23.Focus()
                MSHFlexGrid2.Visible = False
            Else : TextPrd.Focus() : MSHFlexGrid2.Visible = False
            End If
        End If
        oldprodname = Nothing : newprodname = Nothing : CurProdCord = Nothing : CurSelVal = Nothing
        Row1 = Nothing : curCol = Nothing
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        ' Totals are recalculated by ShortageCalTotal on every change to Text12, including
        ' programmatic changes.
        On Error Resume Next
        Call ShortageCalTotal(Me)
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
        ' Text12 is skipped, with focus jumping to Command1, whenever Text9 holds a positive
        ' value.
        If Val(Text9.Text) > 0 Then Command1.Focus()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Call DateFormatDll.KeyF(eventArgs)
        ' The key first passes through DateFormatDll.KeyF. The resulting character is then
        ' replaced by whatever KeyValidate returns for its code.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' Empty or blank text passes. Non-empty text that is not numeric, such as "12a", cancels
        ' leaving the field.
        If Not IsNumeric(Text12.Text) Then If Text12.Text.Trim.Length > 0 Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.SelectAll()
        ' Entering Text13 while it is empty sends focus back to the product box. Text13 is filled
        ' from the product grid's selected row.
        If Text13.Text.Trim.Length = 0 Then TextPrd.Focus()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        Dim KeyAscii As Integer
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            KeyAscii = Asc(eventArgs.KeyChar) - 32
        End If
        Call DateFormatDll.KeyF(eventArgs)
        KeyAscii = 0
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub
End Class
