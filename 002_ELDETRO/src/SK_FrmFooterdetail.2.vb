' Drives the footer-detail entry of an invoice on a form that is hidden rather than closed, so the
' same instance is reused. Picking an item in Combo1 sends Text7 and the item's data to
' kmdl310308.K_Return_ExtraAdj, which can fill the narrations in Text5 and Text6. Text6 is
' recomputed as Text4 × Text5 / 100, and Command1 passes the form to Sk_FillFooterGrid, while the
' flex grid removes entries through Sk_RemoveFooterGridItem. Keyboard handlers move focus around a
' loop of Combo1, the grid, Command2 and TextParty, and the cdm flag lets the first Escape after a
' drop-down only close the list. ResetForNextInvoice must run between invoices to clear the entry,
' grid and loyalty state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll

Partial Friend Class SK_FrmFooterdetail
    Inherits System.Windows.Forms.Form
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Grid whose row 0 is a header: the cell handlers below colour only rows above 0, yellow on
    ''' entry and white on leave.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents lblValidUpto As System.Windows.Forms.Label
    Public WithEvents lblCardTypeName As System.Windows.Forms.Label
    Public WithEvents lblFCardNo As System.Windows.Forms.Label
    Public WithEvents lblInvDate As System.Windows.Forms.Label
    Public WithEvents lblPcode As System.Windows.Forms.Label
    Public WithEvents lblLoyalityAc As System.Windows.Forms.Label
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Stopped by ResetForNextInvoice so it does not keep running into the next invoice.
    ''' </summary>
    Public WithEvents tLoy As System.Windows.Forms.Timer
    Public WithEvents dg As System.Windows.Forms.DataGridView
    Public WithEvents LblRPoints As System.Windows.Forms.Label
    Public WithEvents lblAllPoints As System.Windows.Forms.Label
    Public WithEvents LblUAmount As System.Windows.Forms.Label
    Public WithEvents LblRAmount As System.Windows.Forms.Label
    Public WithEvents txtRPoints As System.Windows.Forms.TextBox
    Public WithEvents LlblShowLDetails As System.Windows.Forms.LinkLabel
    Public WithEvents lblEntryMode As System.Windows.Forms.Label
    Public WithEvents txtPcode As System.Windows.Forms.TextBox
    Public WithEvents TextParty As System.Windows.Forms.TextBox
    Public WithEvents txtTcsParty As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents txtTcsPcode As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Reads Text7 as the amount and the selected item's data as an Integer code, then asks
    ''' K_Return_ExtraAdj for two narrations; only a non-empty result overwrites Text5 or Text6, so
    ''' an empty one keeps what the user already typed.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.SelectedIndexChanged
        On Error Resume Next
        Dim narraction1 As String
        Dim narraction2 As String
        Dim extraamt As Double
        Dim extratax As Integer
        narraction1 = String.Empty
        narraction2 = String.Empty
        extraamt = Val(Text7.Text) 'if need to check this mice
        extratax = VB6.GetItemData(Combo1, Combo1.SelectedIndex)
        ' Both narrations are blanked just before the call, so a value left over cannot be
        ' mistaken for one the call returned.
        narraction1 = "" : narraction2 = ""
        kmdl310308.K_Return_ExtraAdj(extraamt, extratax, narraction1, narraction2)
        If narraction1 <> "" Then Text5.Text = narraction1
        If narraction2 <> "" Then Text6.Text = narraction2
        narraction1 = Nothing
        narraction2 = Nothing
        extratax = Nothing
        extraamt = Nothing
    End Sub
    Private Sub Combo1_DropDown(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.DropDown
        On Error Resume Next
        ' Records that the list was opened; the Escape handler in Combo1_KeyDown uses this so the
        ' first Escape just closes the list.
        cdm = True
    End Sub
    Private Sub Combo1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.Enter
        On Error Resume Next
        ' At Enter time ActiveControl is Combo1 itself, so the helper receives this combo.
        DropCombo(Me.ActiveControl, 0)
    End Sub
    Private Sub Combo1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Combo1.KeyDown
        On Error Resume Next
        ' Ctrl+A moves to the grid's first data row and highlights it, but only when the grid has
        ' a row beyond the header.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Cols = 0
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
            End If
        End If
        ' Escape after opening the list clears cdm and stays here; a second Escape, or one without
        ' a drop-down, moves to Command2.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If cdm Then
                cdm = False
            Else
                Command2.Focus()
            End If
        End If
    End Sub

    Private Sub Combo1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Combo1.KeyPress
        On Error Resume Next
        ' Lowercase a to z (codes 97 to 122) are turned into capitals, e.g. 'b' (98) becomes 'B'
        ' (66).
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
        ' Enter on an empty combo skips straight to Command2; with text, KeyF handles the key.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Combo1.Text = "" Then
                Command2.Focus()
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub Combo1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' When SK_Cmbtextvalidate rejects the combo text (it is also given Text3), cancelling
        ' keeps focus in the combo.
        If Not SK_Cmbtextvalidate(Combo1, Text3) Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        On Error Resume Next
        ' Nonzero test, so negative values also recompute here, e.g. Text4 250 and Text5 12 give
        ' 30.00. Sk_FillFooterGrid is called whether or not Text6 was recomputed.
        If Val(Text4.Text) <> 0 Then
            If Val(Text5.Text) <> 0 Then
                Text6.Text = (Val(Text4.Text) * Val(Text5.Text) / 100).ToString
                Text6.Text = Format(Val(Text6.Text), "########0.00")
            End If
        End If
        Sk_FillFooterGrid(Me)
    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Combo1.Focus()
    End Sub

    Private Sub Command1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Enter and Leave switch between two OLE colours so the focused button stands out;
        ' Command2 uses the same pair.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Click
        On Error Resume Next
        ' Hiding keeps all entered values on the instance for the caller to read.
        Me.Hide()
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        ' Escape on Command2 goes back to the party box, closing the focus loop.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then TextParty.Focus()
    End Sub

    Private Sub Command2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub SK_FrmFooterdetail_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Lets the user reach Command2, and so hide the form, without Combo1_Validating holding
        ' focus in the combo.
        Command2.CausesValidation = False
        ' Load runs only when the form is first shown, so these two calls are not repeated by
        ' ResetForNextInvoice.
        dmCheckAccountOtherThanRequiredInFooterDetail()
        dmGetTCSAccount()
    End Sub
    ''' <summary>
    ''' Clears the form for the next invoice. It hides first, then resets the flags, rebuilds the
    ''' footer grid, clears and hides dg, and blanks the combo, the text boxes and the loyalty
    ''' labels.
    ''' </summary>
    Public Sub ResetForNextInvoice()
        On Error Resume Next
        Me.Hide()
        cdm = False
        chkAccountBox = False
        Sk_PrepareFooterdetailGrid(Me)
        dg.Rows.Clear()
        dg.Visible = False
        ' SelectedIndex -1 plus empty Text leaves no item chosen, so no narration lookup carries
        ' over.
        Combo1.SelectedIndex = -1
        Combo1.Text = String.Empty
        TextParty.Clear()
        txtPcode.Clear()
        Text1.Clear()
        Text2.Clear()
        Text3.Clear()
        Text4.Clear()
        Text5.Clear()
        Text6.Clear()
        Text7.Clear()
        Text8.Clear()
        Text9.Clear()
        Text10.Clear()
        Text11.Clear()
        ' Text12 gets "0" rather than blank, unlike the other text boxes.
        Text12.Text = "0"
        Text13.Clear()
        Text14.Clear()
        Text15.Clear()
        Text16.Clear()
        Text17.Clear()
        Text18.Clear()
        Text19.Clear()
        MaskEdBox1.Clear()
        ' The second tab is hidden and the first selected so each invoice starts on the main page.
        TabPage2.Visible = False
        TabControl1.SelectedTab = TabPage1
        ' Loyalty
        lblFCardNo.Text = "NA"
        lblFCardNo.Tag = Nothing
        lblCardTypeName.Text = "NA"
        lblCardTypeName.Tag = Nothing
        lblValidUpto.Text = "NA"
        lblInvDate.Text = String.Empty
        lblPcode.Text = "0"
        lblLoyalityAc.Text = String.Empty
        lblLoyalityAc.Tag = Nothing
        lblEntryMode.Text = "Accept"
        lblTotalPointValue.Text = "0"
        lblTotalPoints.Text = "0"
        lblAllPoints.Text = "0"
        LblRPoints.Text = "0"
        LblUAmount.Text = "0"
        LblRAmount.Text = "0"
        LblUAmount.Tag = "R"
        txtRPoints.Clear()
        LblUAmount.Tag = Nothing
        txtRemPoint.Clear()
        txtRemPointValue.Clear()
        txtVRP.Clear()
        txtPTR.Clear()
        LlblShowLDetails.Text = "Show Loyalty Deployement Details"
        lblMsg.Text = String.Empty
        tLoy.Stop()
    End Sub

    ''' <summary>
    ''' The masked box never keeps focus; entering it forwards to Combo1.
    ''' </summary>
    Private Sub MaskEdBox1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        Combo1.Focus()
    End Sub
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        ' A double-click removes the grid entry through the shared helper, the same as Enter
        ' below.
        Sk_RemoveFooterGridItem(Me)
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        ' keyAscii is compared with Keys.Enter, whose value is 13, the carriage-return code.
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Enter Then
            Sk_RemoveFooterGridItem(Me)
        End If
    End Sub
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        ' Row 0 is the header, so it is never coloured.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' shift 2 is the Ctrl mask and 65 is 'A', so Ctrl+A goes back to Combo1, mirroring
        ' Combo1's Ctrl+A; 27 is Escape, which goes to Command2.
        If eventArgs.shift = 2 And eventArgs.keyCode = 65 Then Combo1.Focus()
        If eventArgs.keyCode = 27 Then Command2.Focus()
    End Sub
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Text1 and Text2 never keep focus; entering either forwards to TextParty.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text1.Enter
        On Error Resume Next
        TextParty.Focus()
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextParty.Focus()
    End Sub
    Private Sub Text4_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        ' Here both values must be positive, so a negative Text5 does not recompute Text6 when
        ' Text4 changes, though Text5_TextChanged does.
        If Val(Text4.Text) > 0 Then
            If Val(Text5.Text) > 0 Then
                Text6.Text = (Val(Text4.Text) * Val(Text5.Text) / 100).ToString
                Text6.Text = Format(Val(Text6.Text), "########0.00")
            End If
        End If
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text4.Enter
        On Error Resume Next
        ' Selecting all lets the first keystroke replace the whole value.
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Escape restores Text4 from Text10, formatted with two decimals.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text4.Text = Format(Val(Text10.Text), "########0.00")
        ' Function keys fill the box from Text13 to Text16. F6 gives Text13 + Text15 - Text14,
        ' e.g. 1000 + 50 - 200 = 850, and F8 also subtracts Text16, e.g. 850 - 30 = 820. The
        ' target is ActiveControl, which is Text4 while this handler runs.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            Me.ActiveControl.Text = Val(Text13.Text).ToString
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            Me.ActiveControl.Text = Val(Text14.Text).ToString
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            Me.ActiveControl.Text = Val(Text15.Text).ToString
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F6 Then
            ' Option Strict Off lets the Double result be assigned to Text without ToString.
            Me.ActiveControl.Text = (Val(Text13.Text) + Val(Text15.Text) - Val(Text14.Text))
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F7 Then
            Me.ActiveControl.Text = Val(Text16.Text).ToString
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            Me.ActiveControl.Text = (Val(Text13.Text) + Val(Text15.Text) - Val(Text14.Text) - Val(Text16.Text))
        End If
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Text4 filters through KeyValidate, while Text5 and Text6 use KeyValidateNegative.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text5_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        ' Only zero stops the recalculation, so a negative rate is applied, e.g. Text4 200 and
        ' Text5 -5 give -10.00.
        If Val(Text4.Text) = 0 Then Exit Sub
        If Val(Text5.Text) = 0 Then Exit Sub
        Text6.Text = (Val(Text4.Text) * Val(Text5.Text) / 100).ToString
        Text6.Text = Format(Val(Text6.Text), "########0.00")
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateNegative(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateNegative(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text6.Leave
        On Error Resume Next
        ' Leaving normalises the text, e.g. "12.5" becomes "12.50" and non-numeric text becomes
        ' "0.00" because Val returns 0. The format has no thousands separator.
        Text6.Text = Format(Val(Text6.Text), "########0.00")
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text8_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' KeyF runs first, and then lowercase letters are capitalised as in Combo1_KeyPress.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
    End Sub

End Class
