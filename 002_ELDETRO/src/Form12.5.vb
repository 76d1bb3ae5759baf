' Event handling for a credit-entry form. A floating text box (DText2) edits cells of the DGrid
' flex grid. A lookup grid (Grid1) copies a chosen row into the entry text boxes. List5 drives a
' set of parallel list boxes that are kept on the same index. The load and close handlers set
' shared globals and walk the drill-down form stack. Every handler begins with On Error Resume
' Next, so a failing line is skipped and the handler carries on with the next one.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form


	''' <summary>
	''' WithEvents lets the Handles clauses below bind to these controls. The list boxes are moved
	''' together by index from List5's focus and key handlers.
	''' </summary>
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Frame15 As System.Windows.Forms.GroupBox
	Public WithEvents txtSalesPer As System.Windows.Forms.TextBox
	Public WithEvents Text52 As System.Windows.Forms.TextBox
	Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents Text50 As System.Windows.Forms.TextBox
	Public WithEvents Text44 As System.Windows.Forms.TextBox
	Public WithEvents Text43 As System.Windows.Forms.TextBox
	Public WithEvents Text40 As System.Windows.Forms.TextBox
	Public WithEvents List23 As System.Windows.Forms.ListBox
	Public WithEvents List22 As System.Windows.Forms.ListBox
	Public WithEvents List21 As System.Windows.Forms.ListBox
	Public WithEvents List18 As System.Windows.Forms.ListBox
	Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents List5 As System.Windows.Forms.ListBox
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents List11 As System.Windows.Forms.ListBox
	Public WithEvents List10 As System.Windows.Forms.ListBox
	Public WithEvents List12 As System.Windows.Forms.ListBox
	Public WithEvents List2 As System.Windows.Forms.ListBox
	Public WithEvents List17 As System.Windows.Forms.ListBox
	Public WithEvents List9 As System.Windows.Forms.ListBox
	Public WithEvents List8 As System.Windows.Forms.ListBox
	Public WithEvents List6 As System.Windows.Forms.ListBox
	Public WithEvents List14 As System.Windows.Forms.ListBox

	''' <summary>
	''' Visible only when Form12_Load finds sectorId equal to 5.
	''' </summary>
	Public WithEvents PmsUCPatientDetail1 As pmsUCPatientDetail

    ''' <summary>
    ''' A right-click passes this form, the caption "Credit Entry", a handler name and "MDI" to
    ''' asShowFavouritMenu. Command9 and the form's own MouseDown make the same call, so all three
    ''' give the same right-click behaviour.
    ''' </summary>
    Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI")
        End If
	End Sub
	
	''' <summary>
	''' pms.NewTaxNameCre is set to 1 before the tax-plan form opens, so any code that reads that
	''' flag sees it already set. frm is typed Object and bound late under Option Strict Off, so
	''' Combo4 is resolved at run time. It is preset to "SALE" before the form and Text50 go to
	''' SK_MasterForm.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        pms.NewTaxNameCre = 1 '** This for Sales Taxplan Edt 
        Dim frm As Object = New Form19
        frm.Combo4.Text = "SALE"
        Call SK_MasterForm(Text50, frm, 1)
	End Sub
	
	''' <summary>
	''' Focus turns the button red and losing focus turns it lime, so keyboard users can see where
	''' focus is.
	''' </summary>
	Private Sub Command9_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.GotFocus
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command9_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.LostFocus
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command9_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command9.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI")
        End If
    End Sub

    ''' <summary>
    ''' Lays DText2 over the active cell. CellLeft and CellTop are in twips, so the grid's pixel
    ''' position is converted to twips, the cell offset is added, and the sum is converted back to
    ''' pixels. The box is 10 twips shorter and 20 twips narrower than the cell so it sits inside
    ''' the gridlines.
    ''' </summary>
    Public Sub DGrid_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DGrid.EnterCell
        On Error Resume Next
        DText2.Visible = True
        DText2.Focus()
        DText2.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(DGrid.Left) + DGrid.CellLeft)
        DText2.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(DGrid.Top) + DGrid.CellTop)
        DText2.Height = VB6.TwipsToPixelsY(DGrid.CellHeight - 10)
        DText2.Width = VB6.TwipsToPixelsX(DGrid.CellWidth - 20)
        ' Val keeps only a leading number: "12.5kg" becomes 12.5 and "abc" becomes 0. Entering a
        ' cell therefore always loads a numeric value.
        DText2.Text = VB.Val(DGrid.Text.ToString)
    End Sub
	
	''' <summary>
	''' Enter (key code 13) closes the DFrame2 panel and returns to Text3. The KeyPress handler
	''' below does the same for keyAscii 13.
	''' </summary>
	Private Sub DGrid_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles DGrid.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 13 Then
            DFrame2.Visible = False
            Text3.Focus()
        End If
    End Sub

    Private Sub DGrid_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles DGrid.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            DFrame2.Visible = False
            Text3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlike EnterCell, this copies the cell text as it stands, without Val.
    ''' </summary>
    Private Sub DGrid_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DGrid.RowColChange
        On Error Resume Next
        DText2.Text = DGrid.Text
        DText2.Focus()
	End Sub
	
	Private Sub DText2_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DText2.GotFocus
        On Error Resume Next
        DText2.SelectAll()
	End Sub
	
	''' <summary>
	''' The row is pinned to 2, so Left and Right only move along that row. Each arrow first writes
	''' the editor's text into the current cell, then changes column, repositions the box and loads
	''' the new cell's text. Example: at column 3, Left saves DText2 into cell (2,3), moves to (2,2)
	''' and shows that cell's value.
	''' </summary>
	Private Sub DText2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DText2.KeyDown
        On Error Resume Next
        Dim ActRow As Integer
        Dim ActCol As Integer
		
		ActRow = 2
		ActCol = DGrid.Col
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
            ActCol = ActCol - 1
            DGrid.Text = DText2.Text
            DGrid.Row = ActRow
            DGrid.Col = ActCol
            DText2.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(DGrid.Left) + DGrid.CellLeft)
            DText2.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(DGrid.Top) + DGrid.CellTop)
            DText2.Text = DGrid.Text
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
            ActCol = ActCol + 1
            DGrid.Text = DText2.Text
            DGrid.Row = ActRow
            DGrid.Col = ActCol
            DText2.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(DGrid.Left) + DGrid.CellLeft)
            DText2.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(DGrid.Top) + DGrid.CellTop)
            DText2.Text = DGrid.Text
        End If
        ActRow = 0
        ActCol = 0
    End Sub
	
	''' <summary>
	''' Enter commits the text to the current cell before DGridAdd runs, so DGridAdd sees the edited
	''' value in DGrid. The panel is then hidden and focus goes back to Text3.
	''' </summary>
	Private Sub DText2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles DText2.KeyPress
        On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
            DGrid.Text = DText2.Text
            Call DGridAdd(DGrid, Text3)
            DFrame2.Visible = False
            Text3.Focus()
        End If
	End Sub
	
	
    ''' <summary>
    ''' Each Show* flag is cleared on key up unless focus is on the text box that goes with it. A
    ''' flag therefore stays set only while its own box is active.
    ''' </summary>
    Private Sub Form12_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error Resume Next
        If Me.ActiveControl.Name <> "Text41" Then
            Showpcode = False
        End If
        If Me.ActiveControl.Name <> "Text43" Then
            ShowStatus = False
        End If
        If Me.ActiveControl.Name <> "Text44" Then
            ShowProd = False
        End If
        If Me.ActiveControl.Name <> "Text50" Then
            showTaxplan = False
        End If
        If Me.ActiveControl.Name <> "Text52" Then
            showTaxplan = False
        End If
        If Me.ActiveControl.Name <> "Text55" Then
            ShowBillseries = False
        End If

        If Me.ActiveControl.Name <> "txtSalesPer" Then
            ShowSalesPer = False
        End If
        If Me.ActiveControl.Name <> "txtSalesPerBill" Then
            ShowSalesPerBill = False
        End If
        ' Shift and the KeyCode test are combined with And. Shift+Escape closes Frame15 only when
        ' it is open, and then moves focus to Text23.
        If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Frame15.Visible Then
                Frame15.Visible = False
                Text23.Focus()
            End If
        End If
    End Sub
	
	
    ''' <summary>
    ''' Clicking Command3 does not raise validation on the control that is losing focus, because
    ''' CausesValidation is off.
    ''' </summary>
    Private Sub Form12_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim Row() As System.Data.DataRow

        Command3.CausesValidation = False
        P_Cl = My.Computer.Name
        P_PrdCount = 0
        ' Reads the USECOMPOUNDUNIT parameter. When no row matches, useMultiUnit keeps whatever
        ' value it already had. Otherwise Val turns FieldValue1 into a number, with a non-numeric
        ' value giving 0.
        Row = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        If Row.Length > 0 Then
            useMultiUnit = Val(Row(0)("FieldValue1").ToString)
        End If
        ' The patient detail control is shown only when sectorId is 5. For other sectors its
        ' visibility is left as it is.
        If sectorId = 5 Then
            Me.PmsUCPatientDetail1.Visible = True

        End If
    End Sub

    Private Sub Form12_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI")
        End If
    End Sub

    ''' <summary>
    ''' On close, the credit number in Text6 is passed with the table name "credit" and this
    ''' window's handle to JK_RejectAll, and then to SK_CheckMultiStrSno with Text78.
    ''' </summary>
    Private Sub Form12_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        pmsessgballCredit.JK_RejectAll(Text6.Text, "credit", Me.Handle.ToInt32, 1, Nothing)
        Call SK_CheckMultiStrSno(Text6, Text78, "creditno", "", "credit", G_Con, "")
        ' Inside a drill-down there are two paths. If the stack was modified, UpLoadStack runs and
        ' the flag is cleared. Otherwise DispStack drops by one and the form stored at
        ' DispRecord(DispStack, 1) is brought to the front maximized. chkvar is set to True on
        ' both paths.
        If drildownvar Then
            If upstackmodify Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else

                If drildownvar Then

                    DispStack = DispStack - 1
                    With CType(DispRecord(DispStack, 1), System.Windows.Forms.Form)
                        .BringToFront()
                        .WindowState = System.Windows.Forms.FormWindowState.Maximized
                    End With
                    chkvar = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape (27) closes the lookup grid and returns to Text44 without copying anything.
    ''' </summary>
    Private Sub Grid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Grid1.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 27 Then
            Text44.Focus()
            Grid1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enter takes the selected row from the lookup grid. The column layout depends on the
    ''' useexpdate parameter. With expiry dates, column 3 holds the expiry, so price sits at 6,
    ''' Text11's value at 8, Text21's value at 12 and Text14's value at 7. Without expiry dates,
    ''' each of these moves one column left. An invoice column is detected by the header text "Inv
    ''' No.".
    ''' </summary>
    Private Sub Grid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Grid1.KeyPressEvent
        On Error Resume Next
        Dim prdcode As String = String.Empty
        Dim Row As Integer
        Dim CurCol As Integer

        If eventArgs.keyAscii = 13 Then
            CurCol = 0
            Grid1.Col = CurCol
            Row = Grid1.Row
            If CurCol = 0 Then
                prdcode = Grid1.get_TextMatrix(Row, 0)
                ' A header of "Inv No." at column 10 means the rows come from invoices. Before
                ' anything is copied, rKvalidateSALEandTOUTCreditNoteEntry checks the row. When it
                ' returns True, the message is shown and the grid keeps focus with the fields
                ' untouched.
                If Grid1.get_TextMatrix(0, 10) = "Inv No." Then

                    If rKvalidateSALEandTOUTCreditNoteEntry(Me, Row) Then
                        VB.MsgBox("Credit Note already created for selected Invno.")
                        Grid1.Focus()
                        Exit Sub
                    End If

                    Text40.Text = Grid1.get_TextMatrix(Row, 10)
                    MaskEdBox1.Text = Grid1.get_TextMatrix(Row, 11)
                    lbldisQty.Visible = False
                    ' Only when the grid has at least 14 columns is a quantity and discount
                    ' summary built from columns 14 to 16 and shown.
                    If Grid1.Cols >= 14 Then
                        lbldisQty.Text = "RS(Qty) " + Grid1.get_TextMatrix(Row, 14) + " ::Dis(Rs) " + Grid1.get_TextMatrix(Row, 15) + " ::Dis(Amt) " + Grid1.get_TextMatrix(Row, 16) + " "
                        lbldisQty.Visible = True

                    End If
                Else
                    ' Without an invoice column, the invoice fields and the added-quantity frame
                    ' are cleared and hidden.
                    Text40.Text = ""
                    MaskEdBox1.Text = ""
                    lblInvNo.Text = ""
                    lblQtyInfo.Text = ""
                    frameAddedQty.Visible = False
                End If
                Text13.Text = Grid1.get_TextMatrix(Row, 2)
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    ' For a blank expiry, the mask is removed before the text is cleared and then
                    ' put back. This leaves an empty masked box. The mask is a full day/month/year
                    ' date or month/year, depending on UseDateInDMY.
                    If Grid1.get_TextMatrix(Row, 3).Trim = "" Then
                        Text12.Mask = ""
                        Text12.Text = ""
                        Text12.Mask = If(UseDateInDMY = True, "##/##/####", "##/####")
                    Else
                        Text12.Text = Format(CDate(Grid1.get_TextMatrix(Row, 3)), If(UseDateInDMY = True, "dd/MM/yyy", "MM/yyyy"))
                    End If
                    ' In "Price Diff." mode the price is copied into Text9 as well as Text10.
                    If Text43.Text = "Price Diff." Then

                        Text10.Text = DecimalUpto24Num(Val(Grid1.get_TextMatrix(Row, 6)))
                        Text9.Text = DecimalUpto24Num(Val(Grid1.get_TextMatrix(Row, 6)))
                    Else
                        Text10.Text = DecimalUpto24Num(Val(Grid1.get_TextMatrix(Row, 6)))
                    End If
                    If Grid1.get_TextMatrix(0, 10).Trim = "Inv No." Then
                        Text40.Text = Grid1.get_TextMatrix(Row, 10).Trim
                        MaskEdBox1.Text = Format(Grid1.get_TextMatrix(Row, 11), "dd/MM/yyyy")
                    Else
                        Text40.Text = ""
                        MaskEdBox1.Mask = ""
                        MaskEdBox1.Text = ""
                        MaskEdBox1.Mask = "##/##/####"
                    End If
                    Text11.Text = (Grid1.get_TextMatrix(Row, 8))
                    ' Val and the format "########0.00" give two decimals and at least one integer
                    ' digit: "7.5" becomes "7.50" and an empty cell becomes "0.00".
                    Text21.Text = Format(Val(Grid1.get_TextMatrix(Row, 12)), "########0.00")
                    Text14.Text = Format(Val(Grid1.get_TextMatrix(Row, 7)), "########0.00")
                   
                Else
                    If Text43.Text = "Price Diff." Then
                        Text10.Text = DecimalUpto24Num(Val(Grid1.get_TextMatrix(Row, 5)))
                        Text9.Text = DecimalUpto24Num(Val(Grid1.get_TextMatrix(Row, 5)))
                    Else
                        Text10.Text = DecimalUpto24Num(Val(Grid1.get_TextMatrix(Row, 5)))
                    End If
                    Text11.Text = (Grid1.get_TextMatrix(Row, 7))

                    ' In the layout without expiry dates the invoice header is at column 9, so the
                    ' duplicate credit-note check is repeated here against that layout.
                    If Grid1.get_TextMatrix(0, 9).Trim = "Inv No." Then
                        If rKvalidateSALEandTOUTCreditNoteEntry(Me, Row) Then
                            VB.MsgBox("Credit Note already created for selected Invno.")
                            Grid1.Focus()
                            Exit Sub
                        End If
                        Text40.Text = Grid1.get_TextMatrix(Row, 9).Trim
                        MaskEdBox1.Text = Format(CDate(Grid1.get_TextMatrix(Row, 10)), "dd/MM/yyyy")
                        lbldisQty.Visible = False
                        ' In this layout the summary comes from columns 13 to 15 and needs at
                        ' least 15 columns.
                        If Grid1.Cols >= 15 Then
                            lbldisQty.Text = "RS(Qty) " + Grid1.get_TextMatrix(Row, 13) + " ::Dis(Rs) " + Grid1.get_TextMatrix(Row, 14) + " ::Dis(Amt) " + Grid1.get_TextMatrix(Row, 15) + " "
                            lbldisQty.Visible = True

                        End If
                    Else
                        Text40.Text = ""
                        MaskEdBox1.Mask = ""
                        MaskEdBox1.Text = ""
                        MaskEdBox1.Mask = "##/##/####"
                    End If
                    Text21.Text = Format(Val(Grid1.get_TextMatrix(Row, 11)), "########0.00")
                    Text14.Text = Format(Val(Grid1.get_TextMatrix(Row, 6)), "########0.00")
                End If
                ' After the fields are filled, focus moves to Text21 and the grid is cleared and
                ' hidden, so the next lookup must fill it again.
                Text21.Focus()
                Grid1.Clear()
                Grid1.Visible = False
            End If
        End If
        ' The summary label is hidden whenever it has no text, whichever path ran.
        If Trim(lbldisQty.Text) = "" Then lbldisQty.Visible = False
        prdcode = Nothing
        Row = 0
        CurCol = 0
    End Sub

    ''' <summary>
    ''' Escape with shift equal to -1 on key up sends focus to Text13 instead and hides the grid.
    ''' </summary>
    Private Sub Grid1_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyUpEvent) Handles Grid1.KeyUpEvent
        On Error Resume Next
        If eventArgs.keyCode = 27 And eventArgs.shift = -1 Then
            Text13.Focus()
            Grid1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A double-click and Enter both hand the form to CreditSaleListAddUp.
    ''' </summary>
    Private Sub List19_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List19.DoubleClick
        On Error Resume Next

        Call CreditSaleListAddUp(Me)
    End Sub

    ''' <summary>
    ''' KeyDown fires before the list box moves its own selection. List20 is therefore set to one
    ''' past (Down) or one before (Up) List19's current index, which is where List19 will land.
    ''' Example: List19 at index 3 with Down pressed puts List20 at 4.
    ''' </summary>
    Private Sub List19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List19.KeyDown
        On Error Resume Next
        Dim indx As Integer

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            indx = List19.SelectedIndex
            List20.SelectedIndex = indx + 1
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            indx = List19.SelectedIndex
            List20.SelectedIndex = indx - 1
        End If
        indx = 0
    End Sub

    Private Sub List19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List19.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Call CreditSaleListAddUp(Me)
        End If
    End Sub

    Private Sub List19_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List19.KeyUp
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' A double-click and Enter on List5 both hand the form to CreditListAddup.
    ''' </summary>
    Private Sub List5_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List5.DoubleClick
        On Error Resume Next
        Call CreditListAddup(Me)
    End Sub

    ''' <summary>
    ''' When List5 gets focus with an item past the first selected, every companion list is reset to
    ''' index 0. List5's own selection is left unchanged.
    ''' </summary>
    Private Sub List5_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List5.GotFocus
        On Error Resume Next
        If List5.SelectedIndex > 0 Then
            List1.SelectedIndex = 0
            List8.SelectedIndex = 0
            List7.SelectedIndex = 0
            List9.SelectedIndex = 0
            List12.SelectedIndex = 0
            List21.SelectedIndex = 0
            List22.SelectedIndex = 0
            List23.SelectedIndex = 0
            List2.SelectedIndex = 0
            List17.SelectedIndex = 0
            List11.SelectedIndex = 0
            List10.SelectedIndex = 0
            List14.SelectedIndex = 0
            List13.SelectedIndex = 0
            List4.SelectedIndex = 0
            List18.SelectedIndex = 0
            List3.SelectedIndex = 0
            List6.SelectedIndex = 0
            List15.SelectedIndex = 0
            List16.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Keeps every companion list on the index List5 is about to move to. Key handling runs before
    ''' List5 changes its selection, hence the +1 and -1. Example: List5 at 2 with Up pressed puts
    ''' all companions at 1.
    ''' </summary>
    Private Sub List5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List5.KeyDown
        On Error Resume Next
        Dim indx As Integer

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            indx = List5.SelectedIndex
            List1.SelectedIndex = indx + 1
            List8.SelectedIndex = indx + 1
            List7.SelectedIndex = indx + 1
            List9.SelectedIndex = indx + 1
            List12.SelectedIndex = indx + 1
            List21.SelectedIndex = indx + 1
            List22.SelectedIndex = indx + 1
            List23.SelectedIndex = indx + 1
            List2.SelectedIndex = indx + 1
            List17.SelectedIndex = indx + 1
            List11.SelectedIndex = indx + 1
            List10.SelectedIndex = indx + 1
            List14.SelectedIndex = indx + 1
            List13.SelectedIndex = indx + 1
            List4.SelectedIndex = indx + 1
            List18.SelectedIndex = indx + 1
            List3.SelectedIndex = indx + 1
            List6.SelectedIndex = indx + 1
            List15.SelectedIndex = indx + 1
            List16.SelectedIndex = indx + 1
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            indx = List5.SelectedIndex
            List1.SelectedIndex = indx - 1
            List8.SelectedIndex = indx - 1
            List7.SelectedIndex = indx - 1
            List9.SelectedIndex = indx - 1
            List12.SelectedIndex = indx - 1
            List21.SelectedIndex = indx - 1
            List22.SelectedIndex = indx - 1
            List23.SelectedIndex = indx - 1
            List2.SelectedIndex = indx - 1
            List17.SelectedIndex = indx - 1
            List11.SelectedIndex = indx - 1
            List10.SelectedIndex = indx - 1
            List14.SelectedIndex = indx - 1
            List13.SelectedIndex = indx - 1
            List4.SelectedIndex = indx - 1
            List18.SelectedIndex = indx - 1
            List3.SelectedIndex = indx - 1
            List6.SelectedIndex = indx - 1
            List15.SelectedIndex = indx - 1
            List16.SelectedIndex = indx - 1
        End If
        ' And binds tighter than Or, so this reads as (Control and A) or (F9 and Shift). Either
        ' Ctrl+A or Shift+F9 jumps to Text43.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And eventArgs.Shift Then
            Text43.Focus()
        End If
        indx = 0
    End Sub

    ''' <summary>
    ''' Escape moves to Command2 when List5 holds entries and to Command3 when it is empty.
    ''' </summary>
    Private Sub List5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Call CreditListAddup(Me)
        ElseIf Asc(eventArgs.KeyChar) = 27 Then
            If List5.Items.Count > 0 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the entry fields that Grid1 fills (Text13, Text21, Text11, Text10, Text14), together
    ''' with Text3, Text26 and Text8, so values from one product are not carried over to another.
    ''' </summary>
    Private Sub ClearRecordWhenProductChange()
        On Error Resume Next
        Text13.Text = ""
        Text21.Text = ""

        Text3.Text = ""
        Text26.Text = ""
        Text11.Text = ""
        Text10.Text = ""
        Text14.Text = ""
        Text8.Text = ""
    End Sub


End Class
