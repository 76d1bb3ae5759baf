' These are the keyboard, mouse and focus handlers for the item grid and several entry boxes of a
' sale invoice form. Enter or space on a grid row checks the invoice lock, blocks rows converted
' from a quotation and can break a row's packing/challan link. It then calls
' DistributionListProdAddUp and moves focus to an entry box. Other keys typed in the grid build
' upper-case search text in Label22 for SK_ResetgridtextMultiColWnd_ListGrid. The entry boxes
' share a pattern: they turn lime on focus, turn white on leave, recalculate with
' DistributionCalTotal when Text14 is nonzero, and skip validation while isFormClosing is set.
' Form-level state such as lval, Itempos, qw, Prodmodi_List and CheckPrBth is shared with the rest
' of the form.
Imports DateFormatDll.Module1

Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

#Region "Common Methods/Functions"


    ''' <summary>
    ''' Enter (13) or space (32) on a row with a product opens that row for editing. After that
    ''' block, every key that gets through reaches the Esc handling at ROLLBACK and the Select Case
    ''' below, which edits the grid search text.
    ''' </summary>
    Private Sub ListGrid_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles ListGrid.KeyPressEvent
        ' On Error Resume Next
        Dim I As Short
        Dim Col As Integer

        If eventArgs.keyAscii = 13 Or eventArgs.keyAscii = 32 Then

            ' Space in column 0 does not open the row. It jumps to ROLLBACK, so it falls into Case
            ' Else and is added to the search text like any other character.
            If eventArgs.keyAscii = 32 Then
                If ListGrid.Col = 0 Then
                    GoTo ROLLBACK
                End If
            End If

            ' The lock check runs before any row or grid state changes. If asCheckUsedInvoice
            ' reports that the invoice ("sale" plus Text5, keyed to this window's handle) is in
            ' use elsewhere, the handler leaves at once and the search text is not updated either.
            If asCheckUsedInvoice("sale" & Text5.Text, CStr(Me.Handle.ToInt32)) Then
                MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
                Exit Sub
            End If
            Dim Str1 As String

            ' An empty column 0 means the row holds no product. The handler exits here, which also
            ' skips the Esc and search handling below.
            If Trim(ListGrid.TextMatrix(ListGrid.Row, 0)) = "" Then Exit Sub
            Dim Row As Short
            ' lval and Itempos are form-level. Itempos records the row being edited, and
            ' ListGrid_Leave reads lval to decide how to scroll the grid.
            lval = ListGrid.Rows
            Itempos = ListGrid.Row
            Row = ListGrid.Row

            If pmsIxvalinEnt Then
                Row = ListGrid.Row
                ' Column 58 holds the quotation number. A row taken from a quotation is never
                ' editable while pmsIxvalinEnt is set.
                If Trim(ListGrid.TextMatrix(Row, 58)) <> "" Then
                    Str1 = "Caution!!! You can not edit." & Chr(13) & "Product Name: " & ListGrid.TextMatrix(Row, 0) & " and Batch No: " & ListGrid.TextMatrix(Row, 1) & Chr(13) & "which you want to edit has been converted from Quotation No (" & Trim(ListGrid.TextMatrix(Row, 58)) & ")."
                    Call MsgBox(Str1, MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If

            ' With lblPackConversion set to 1, a nonzero column 32 marks the row as linked to
            ' packing/challan. After the user confirms, the link is undone in three places:
            ' asManipulatePacking with "TOUT", the matching ConvGrid entries, and columns 32 and
            ' 36 of this row. Once these are cleared, the prompt does not appear again for this
            ' row.
            If Val(lblPackConversion.Text) = 1 Then
                Row = ListGrid.Row
                Dim pid As Integer
                Dim pack As Double
                Dim phide As Integer
                Dim batchNo As String
                Dim prodType As Integer
                pid = Val(ListGrid.TextMatrix(Row, 32))
                If pid > 0 Then
                    Str1 = "Caution!!!" & Chr(13) & "Product Name: " & ListGrid.TextMatrix(Row, 0) & " and Batch No: " & ListGrid.TextMatrix(Row, 1) & Chr(13) & "which you want to edit has been converted from Packing/Challan. " & Chr(13) & Chr(13) & "If you edit this product then its link with Packing/Challan will be removed " & Chr(13) & "and while Accepting/Modifying, Stock will be manipulated." & Chr(13) & Chr(13) & "Continue ?"
                    ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels
                    ' the edit.
                    If MsgBox(Str1, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Packing/Challan Product Manipulation") = MsgBoxResult.No Then Exit Sub

                    pid = Val(ListGrid.TextMatrix(Row, 32))
                    pack = Val(ListGrid.TextMatrix(Row, 4))
                    ' In Accept mode the pack value passed to asManipulatePacking, and matched
                    ' against ConvGrid column 3, is 0 instead of column 4.
                    If ((Command2.Text) = "&Accept") Then
                        pack = 0
                    End If
                    phide = Val(ListGrid.TextMatrix(Row, 23))
                    batchNo = ListGrid.TextMatrix(Row, 1)
                    prodType = Val(ListGrid.TextMatrix(Row, 22))
                    Call PmsUtl.asManipulatePacking(pid, pack, Trim(Text5.Text), "TOUT", phide, batchNo)

                    ' A ConvGrid row is blanked only when id, column 23 value, batch number and
                    ' pack all match. Its columns 0 to 6 are emptied, but the row stays in the
                    ' grid. Every matching row is cleared, not just the first.
                    For I = 0 To ConvGrid.Rows - 1
                        If pid = Val(ConvGrid.TextMatrix(I, 0)) And phide = Val(ConvGrid.TextMatrix(I, 1)) And batchNo = ConvGrid.TextMatrix(I, 2) And pack = Val(ConvGrid.TextMatrix(I, 3)) Then
                            ConvGrid.TextMatrix(I, 0) = ""
                            ConvGrid.TextMatrix(I, 1) = ""
                            ConvGrid.TextMatrix(I, 2) = ""
                            ConvGrid.TextMatrix(I, 3) = ""
                            ConvGrid.TextMatrix(I, 4) = ""
                            ConvGrid.TextMatrix(I, 5) = ""
                            ConvGrid.TextMatrix(I, 6) = ""
                        End If
                    Next
                    ListGrid.TextMatrix(Row, 32) = ""
                    ListGrid.TextMatrix(Row, 36) = ""
                End If

            End If
            ' For space, focus moves to the entry box that matches the current grid column
            ' (columns 1 to 7 each have their own box). Any column beyond 7 falls back to Text23.
            Call DistributionListProdAddUp(Me)
            If eventArgs.keyAscii = 32 Then
                If ListGrid.Col = 0 Then
                    TextPrd.Focus()
                ElseIf ListGrid.Col = 1 Then
                    Text13.Focus()
                ElseIf ListGrid.Col = 2 Then
                    Text43.Focus()
                ElseIf ListGrid.Col = 3 Then
                    Text8.Focus()
                ElseIf ListGrid.Col = 4 Then
                    Text23.Focus()
                ElseIf ListGrid.Col = 5 Then
                    Text19.Focus()
                ElseIf ListGrid.Col = 6 Then
                    Text45.Focus()
                ElseIf ListGrid.Col = 7 Then
                    Text32.Focus()
                Else
                    Text23.Focus()
                End If
            End If
            ' When ShowCustomerInfo(1) is positive, the product id held in
            ' TextPrd.AccessibleDescription is passed to asRemoveAddedProductsFromFrequentProduct
            ' with 1.
            If Val(ShowCustomerInfo(1)) > 0 Then
                Call asRemoveAddedProductsFromFrequentProduct(Me, Val(TextPrd.AccessibleDescription), 1)
            End If
            ' Prodmodi_List is set only in Modify mode, marking that a product row of an existing
            ' invoice was opened.
            If ((Command2.Text) = "&Modify") Then Prodmodi_List = 1
        End If

' ROLLBACK is reached by every key that gets past the early exits above, and directly by space in
' column 0.
ROLLBACK:
        ' Esc first clears qw if it is set, and stays on the grid. Only when qw is already False
        ' does focus leave: to Command4 if the grid has rows, otherwise to Command3.
        If eventArgs.keyAscii = 27 Then 'esc key
            If qw = True Then
                qw = False
            Else
                If ListGrid.Rows > 0 Then
                    Command4.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If
        Dim lLen As Integer

        ' Enter, Tab and Esc leave the search text unchanged. Backspace drops the last character
        ' of the trimmed text ("ABC" becomes "AB") and copies the result to Label22.Tag. Any other
        ' key is appended and upper-cased, and Label22.Tag is cleared. In both cases the grid
        ' search is redone on the current column.
        Select Case eventArgs.keyAscii
            Case 13
            Case 9
            Case 27
            Case 8

                I = CShort(Label22.Text.Trim.Length)
                If I > 0 Then
                    lLen = I - 1
                    Label22.Text = Microsoft.VisualBasic.Left(Trim(Label22.Text), lLen)
                    Label22.Text = Label22.Text.ToUpper
                End If
                ' Text made only of spaces is reduced to empty, so a lone space never counts as
                ' search text.
                If Label22.Text.Trim = "" Then Label22.Text = ""
                Col = ListGrid.Col
                Call SK_ResetgridtextMultiColWnd_ListGrid(ListGrid, Label22, ListGrid.Col, Label34)
                Label22.Tag = Label22.Text
            Case Else
                Label22.Text = Label22.Text & Chr(eventArgs.keyAscii)
                Label22.Text = Label22.Text.ToUpper
                If Label22.Text.Trim = "" Then Label22.Text = ""
                Call SK_ResetgridtextMultiColWnd_ListGrid(ListGrid, Label22, ListGrid.Col, Label34)
                Label22.Tag = ""
        End Select

    End Sub

    ''' <summary>
    ''' Only a lime cell is reset to white, so any other back colour set elsewhere is kept. This
    ''' undoes the highlight that ListGrid_SelChange applies.
    ''' </summary>
    Private Sub ListGrid_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.LeaveCell
        ' On Error Resume Next
        If ListGrid.CellBackColor.Equals(System.Drawing.Color.Lime) Then ListGrid.CellBackColor = System.Drawing.Color.White

        ListGrid.CellFontBold = False
    End Sub

    Private Sub ListGrid_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.LostFocus
        ' On Error Resume Next
        Dim I As Integer
        For I = (0) To (ListGrid.Rows - 1)
            ListGrid.CellBackColor = System.Drawing.Color.White
            ListGrid.CellFontBold = False
        Next I
        ' Any fixed columns are removed when the grid loses focus, and column 0's alignment is set
        ' to 1.
        If ListGrid.FixedCols > 0 Then
            ListGrid.FixedCols = 0
            ListGrid.set_ColAlignment(0, 1)
        End If

        ' This runs only when Text27 is 0 and lval is 0. The grid keeps only a vertical scrollbar.
        ' If row 0 is scrolled out of view, the grid scrolls back to the top; otherwise the last
        ' row is selected and made the top row.
        If Val(Text27.Text) = 0 And lval = 0 Then
            ListGrid.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            If ListGrid.Rows > 0 Then
                If ListGrid.get_RowIsVisible((0)) = False Then
                    ListGrid.TopRow = 0
                Else
                    ListGrid.Row = ListGrid.Rows - 1
                    ListGrid.TopRow = ListGrid.Row
                End If
            End If
        End If

        ' The search labels are emptied and Label22 is hidden, so the next visit to the grid
        ' starts a fresh search.
        Label22.Text = ""
        Label34.Text = ""
        Label22.Tag = ""
        Label34.Tag = ""
        Label22.Visible = False
    End Sub

    ''' <summary>
    ''' Button value 2 is the right button. The handler only shows a message and takes no other
    ''' action.
    ''' </summary>
    Private Sub ListGrid_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles ListGrid.MouseDownEvent
        ' On Error Resume Next
        If eventArgs.button = 2 Then
            MsgBox("Right Click Not Allowed ", MsgBoxStyle.Critical)
        End If
    End Sub
     ''' <summary>
     ''' The new cell turns lime only if it is currently white, and LeaveCell reverses this. With
     ''' fixed columns, cells up to and including column FixedCols are not highlighted; for example,
     ''' with FixedCols = 1, column 1 stays plain and column 2 turns lime.
     ''' </summary>
     Private Sub ListGrid_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.SelChange
        ' On Error Resume Next
        Dim Col As Integer


        Col = ListGrid.Col
        If ListGrid.FixedCols > 0 Then
            If Col > ListGrid.FixedCols Then
                If ListGrid.CellBackColor.Equals(System.Drawing.Color.White) Then ListGrid.CellBackColor = System.Drawing.Color.Lime
            End If
        Else
            If ListGrid.CellBackColor.Equals(System.Drawing.Color.White) Then ListGrid.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub
    ''' <summary>
    ''' Selecting all text on entry lets the next keystroke replace the value. The lime colour is
    ''' reset to white in Text1_Leave.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        ' On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' PageUp returns to TextPrd and PageDown runs Command1_Click. The remaining shortcuts work on
    ''' the "X"-separated dimensions typed in Text1.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        ' On Error Resume Next
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())

        Dim I As Integer
        Dim TotalArea As Double
        Dim aryBocks() As String
        Dim txtX As Double
        Dim txtY As Double
        Dim cft As Double


        If EventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            ' With multidiscount nonzero in Mytable328 and saleStopOnDiscount set, Up moves focus
            ' to the first visible tab-stop box among txtDiscCommon(7) down to txtDiscCommon(4).
            ' If none qualifies, focus does not move and the remaining checks still run.
            If Mytable328.Fields("multidiscount").Value <> 0 And saleStopOnDiscount Then
                For I = 1 To 4
                    If txtDiscCommon(8 - I).TabStop And txtDiscCommon(8 - I).Visible Then
                        txtDiscCommon(8 - I).Focus()
                        Exit Sub
                    End If
                Next
            Else
                Keyb(EventArgs)
            End If
        End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.E And EventArgs.Control = True Then
            Combo19.Visible = True
            Combo19.Focus()
        End If
        ' Ctrl+D or F11 shows Frame8 in front of other controls and puts the cursor in
        ' Textprddetail.
        If (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.D) Or (EventArgs.KeyCode = System.Windows.Forms.Keys.F11) Then
            Frame8.Visible = True
            Frame8.BringToFront()
            Textprddetail.Focus()
        Else

        End If

        ' F2 passes the Text1 text, the product code from txtPcode and the product id from
        ' TextPrd.AccessibleDescription to asConvertBatchToPrintIntoRate, along with the Text8,
        ' txtBatchToPrint2 and Text23 controls.
        If EventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Dim curPrId As Integer
            Dim curPrCode As Integer
            curPrId = Val(TextPrd.AccessibleDescription)
            curPrCode = Val(txtPcode.Text)
            Call asConvertBatchToPrintIntoRate(Text1.Text, Text8, curPrCode, curPrId, txtBatchToPrint2, Text23)
        End If
        If (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.I) Or (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.NumPad9) Then
            If InStr(UCase(Text1.Text), "X") > 0 Then
            End If
            aryBocks = Split(UCase(Text1.Text), "X")
            txtX = 0
            txtY = 0

            txtX = Val(aryBocks((0)))
            txtY = Val(aryBocks((1)))

            If txtX = 0 Then Exit Sub
            If txtY = 0 Then Exit Sub

            TotalArea = 0
            For I = 0 To UBound(aryBocks)
                If I = 0 Then
                    TotalArea = Val(aryBocks((I))) / 12
                Else
                    TotalArea = TotalArea * (Val(aryBocks((I))) / 12)
                End If
            Next
            Text23.Text = Format(TotalArea, "#######0.00")
            Call DistributionCalTotal(Me)
        End If
        If (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.G) Or (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.NumPad7) Then
            If InStr(UCase(Text1.Text), "X") > 0 Then
            End If
            aryBocks = Split(UCase(Text1.Text), "X")
            txtX = 0
            txtY = 0
            ' txtX and txtY are used only for the zero checks. The area itself divides each factor
            ' by 2.54 and then by 12, so "30.48X60.96" gives 1 × 2 = "2.00" in Text23. This branch
            ' does not call DistributionCalTotal.
            txtX = Val(aryBocks((0))) / 2.52
            txtY = Val(aryBocks((1))) / 2.52

            If txtX = 0 Then Exit Sub

            If txtY = 0 Then Exit Sub

            TotalArea = 0
            For I = 0 To UBound(aryBocks)
                If I = 0 Then
                    TotalArea = Val(aryBocks((I))) / 2.54 / 12
                Else
                    TotalArea = TotalArea * (Val(aryBocks((I))) / 2.54 / 12)
                End If
            Next
            Text23.Text = Format(TotalArea, "#######0.00")
        End If

        'Added for showing CFT
        If (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.F) Or (EventArgs.Control = True And EventArgs.KeyCode = System.Windows.Forms.Keys.NumPad6) Then
            If InStr(UCase(Text1.Text), "X") > 0 Then
            End If
            ' Ctrl+F or Ctrl+NumPad6 multiplies the factors as typed, so "2X3X4" gives "24.00".
            ' There is no zero check here, so a zero factor simply gives "0.00".
            aryBocks = Split(UCase(Text1.Text), "X")
            cft = 0

            For I = 0 To UBound(aryBocks)
                If I = 0 Then
                    cft = Val(aryBocks((I)))
                Else
                    cft = cft * (Val(aryBocks((I))))
                End If
            Next
            Text23.Text = Format(cft, "#######0.00")
        End If

    End Sub
    ''' <summary>
    ''' KeyF runs first. Lower-case letters (97 to 122) are then shifted up by 32 to their capitals,
    ''' and an apostrophe (39) is replaced with Chr(0) so it is not entered.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        ' On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        ' On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' The total is recalculated only once Text14 holds a nonzero value. Text11, Text12 and
    ''' Text14_Enter follow the same rule.
    ''' </summary>
    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        ' On Error Resume Next
        If Val(Text14.Text) = 0 Then Exit Sub
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        ' On Error Resume Next
        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        ' On Error Resume Next
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
        ' Up sends Shift+Tab, which moves focus back to the previous control.
        If EventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        ' On Error Resume Next
        KeyF(eventArgs)
        ' Each typed character is replaced by the code that KeyValidate returns for it.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        ' On Error Resume Next
        Text10.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' While the form is closing, validation never blocks. Blank text passes unchanged, other
    ''' non-numeric text keeps focus in the box, and a number is rewritten with two decimals, so "5"
    ''' becomes "5.00".
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        ' On Error Resume Next
        If (isFormClosing) Then
            eventArgs.Cancel = False
        Else
            If Not IsNumeric(Text10.Text) Then
                If Text10.Text.Trim.Length > 0 Then eventArgs.Cancel = True
            Else
                Text10.Text = Format(Val(Text10.Text), "########0.00")
            End If
        End If
    End Sub
    Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        ' On Error Resume Next
        If Val(Text11.Text) = 0 Then Text10.Text = "0.00"
        If Val(Text14.Text) = 0 Then Exit Sub
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        ' On Error Resume Next
        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        ' On Error Resume Next
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
        If EventArgs.KeyCode = System.Windows.Forms.Keys.Up Then KeyCommon("+{Tab}")
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        ' On Error Resume Next
        Select Case Asc(eventArgs.KeyChar)
            ' A plus or minus sign skips both validators so that a sign can be typed. KeyF still
            ' runs for every key.
            Case 45, 43  ' + or -
                'pass this keys for negetive percentage
            Case Else
                eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
                eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        End Select
        KeyF(eventArgs)
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        ' On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Accepted values run from -100 to 100 inclusive. For example, 100.5 keeps focus in the box,
    ''' while -100 is accepted and shown as "-100.00".
    ''' </summary>
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        ' On Error Resume Next

        If (isFormClosing) Then
            eventArgs.Cancel = False
        Else
            If Not IsNumeric(Text11.Text) Then
                If Text11.Text.Trim.Length > 0 Then eventArgs.Cancel = True
            Else
                If Val(Text11.Text) > 100 Then
                    eventArgs.Cancel = True
                ElseIf Val(Text11.Text) < -100 Then
                    eventArgs.Cancel = True
                Else
                    Text11.Text = Format(Val(Text11.Text), "########0.00")
                End If
            End If
        End If
    End Sub
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        ' On Error Resume Next
        If Val(Text14.Text) = 0 Then Exit Sub
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        ' On Error Resume Next
        Text12.SelectAll()
        ' When Text9 is positive, Text12 is skipped and focus goes straight to Command1.
        If Val(Text9.Text) > 0 Then
            Command1.Focus()
        End If
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        ' On Error Resume Next
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()

        ' Unlike Text10 and Text11, Keyb here receives every key, not only Up.
        Keyb(EventArgs)
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        ' On Error Resume Next
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
    End Sub
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        ' On Error Resume Next
        If (isFormClosing) Then
            eventArgs.Cancel = False
        Else
            ' Text12 only rejects non-numeric, non-blank text. A valid number is not reformatted.
            If Not IsNumeric(Text12.Text) Then
                If Text12.Text.Trim.Length > 0 Then eventArgs.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any edit resets CheckPrBth to 0 and calls dmResetHotInformationRequest.
    ''' </summary>
    Private Sub Text13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged
        ' On Error Resume Next
        CheckPrBth = 0
        dmResetHotInformationRequest()
    End Sub
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        ' On Error Resume Next
        Text13.SelectAll()

        ' An empty Text13 looks up the SALEAUTOUPDATERATE parameter. If it is 4 and
        ' InsertKeyPressedOnProductBrowser is 1, the box becomes editable and txtMaskBox(0) and
        ' LabelShow(24) are shown. If the parameter exists but fails that test, nothing changes.
        ' If no parameter row is found, the box stays read-only and focus returns to TextPrd. A
        ' non-empty Text13 is made read-only with the mask hidden.
        If Text13.Text.Trim.Length = 0 Then
            Dim rowData As DataRow()
            rowData = GetParameter2DataTable("FieldName1='SALEAUTOUPDATERATE'", False, 0, False)
            If rowData.Length > 0 Then
                If (rowData(0).Item("FieldValue1") = 4 And pms.InsertKeyPressedOnProductBrowser = 1) Then
                    Text13.ReadOnly = False
                    txtMaskBox(0).Text = "  /    "
                    txtMaskBox(0).Visible = True
                    LabelShow(24).Visible = True
                End If
            Else
                txtMaskBox(0).Text = "  /    "
                txtMaskBox(0).Visible = False
                LabelShow(24).Visible = False
                Text13.ReadOnly = True
                TextPrd.Focus()
            End If
        Else
            txtMaskBox(0).Text = "  /    "
            txtMaskBox(0).Visible = False
            LabelShow(24).Visible = False
            Text13.ReadOnly = True
        End If
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        ' On Error Resume Next
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1.Focus()
        Keyb(EventArgs)
    End Sub
    ''' <summary>
    ''' Letters are forced to upper case and spaces are dropped before KeyF runs.
    ''' </summary>
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        ' On Error Resume Next
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        If (Asc(eventArgs.KeyChar) = 32) Then
            eventArgs.KeyChar = Chr(0)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        ' On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' A change in Text14 runs asCheckInvNatureSale instead of a recalculation. Entering the box
    ''' recalculates the total only when its value is nonzero.
    ''' </summary>
    Private Sub Text14_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged

        ' On Error Resume Next
        Call asCheckInvNatureSale(Me)
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        ' On Error Resume Next
        Text14.SelectAll()
        If Val(Text14.Text) = 0 Then Exit Sub
        Call DistributionCalTotal(Me)
    End Sub
#End Region


End Class
