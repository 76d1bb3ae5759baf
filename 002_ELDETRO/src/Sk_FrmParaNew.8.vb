' Lets the user edit cells of Rk_FlexGrid1 by laying the txtMover text box over the current cell
' and filling it with that cell's text. One routine serves column 1 and another serves column 2,
' and each uses its own offsets. The four scroll option buttons share Label5 as a hint line: each
' one writes the hint when it gets focus and clears it when focus leaves, and pressing Enter on
' any of them moves focus to cmdAcptPara. Double-clicking the grid opens the font dialog routine,
' and entering a data cell colours it.
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows txtMover only when the grid has a row beyond the header and column 1 is current. It
    ''' copies the cell text into the box and selects all of it, so typing replaces it, then applies
    ''' SetMaxLength as the limit for new typing. Because of On Error Resume Next, a step that fails
    ''' is skipped and the remaining steps still run.
    ''' </summary>
    Public Sub Rk_ShowTextlocation(Optional ByRef SetMaxLength As Short = 0)
        On Error Resume Next
        Dim Rkcol As Integer, RkRow As Integer, SkCol As Integer, SkRow As Integer
        If Rk_FlexGrid1.Rows > 1 Then
            If Rk_FlexGrid1.Col = 1 Then
                RkRow = Rk_FlexGrid1.Row
                Rkcol = Rk_FlexGrid1.Col
                txtMover.MaxLength = 0
                SkCol = RkRow
                Rkcol = Rkcol
                ' Setting Row and Col again makes this cell current, so the CellTop, CellLeft,
                ' CellHeight and CellWidth read below describe this cell.
                Rk_FlexGrid1.Row = SkCol
                Rk_FlexGrid1.Col = Rkcol
                txtMover.Text = Rk_FlexGrid1.get_TextMatrix(SkCol, Rkcol)
                ' Grid cell positions are in twips and are converted to pixels. The +65 and -40
                ' twip nudges line the box up with the cell. At 96 DPI, where 15 twips make one
                ' pixel, a CellTop of 1500 gives (1500+65)/15, which is about 104 pixels.
                txtMover.Top = CInt(VB6.TwipsToPixelsY(Rk_FlexGrid1.CellTop + 65))
                txtMover.Left = CInt(VB6.TwipsToPixelsX(Rk_FlexGrid1.CellLeft - 40))
                txtMover.Height = CInt(VB6.TwipsToPixelsY(Rk_FlexGrid1.CellHeight))
                txtMover.Width = CInt(VB6.TwipsToPixelsX(Rk_FlexGrid1.CellWidth))
                txtMover.Visible = True
                txtMover.SelectionStart = 0
                txtMover.SelectionLength = Len(txtMover.Text)
                txtMover.MaxLength = SetMaxLength
                ' Brings the box in front of the grid and gives it focus, so it is visible over
                ' the cell and receives the keystrokes.
                txtMover.BringToFront()
                txtMover.Focus()


            End If
        End If
        Rkcol = 0 : RkRow = 0
        SkCol = 0 : SkRow = 0


    End Sub
    ''' <summary>
    ''' Does the same overlay for column 2, but with a +190 twip top offset and no left offset. This
    ''' routine acts only when column 2 is current.
    ''' </summary>
    Public Sub rKShowTxtLocation(Optional ByRef SetMlength As Short = 0)
        On Error Resume Next
        Dim RkLength As Short
        Dim Rkcol As Integer, RkRow As Integer, SkCol As Integer, SkRow As Integer, SkLength As Integer
        If Rk_FlexGrid1.Rows > 1 Then
            If Rk_FlexGrid1.Col = 2 Then
                RkRow = Rk_FlexGrid1.Row
                Rkcol = Rk_FlexGrid1.Col
                txtMover.MaxLength = 0
                SkCol = RkRow
                Rkcol = Rkcol
                Rk_FlexGrid1.Row = SkCol
                Rk_FlexGrid1.Col = Rkcol
                txtMover.Text = Rk_FlexGrid1.get_TextMatrix(SkCol, Rkcol)
                txtMover.Top = CInt(VB6.TwipsToPixelsY(Rk_FlexGrid1.CellTop + 190))
                txtMover.Left = CInt(VB6.TwipsToPixelsX(Rk_FlexGrid1.CellLeft))
                txtMover.Height = CInt(VB6.TwipsToPixelsY(Rk_FlexGrid1.CellHeight))
                txtMover.Width = CInt(VB6.TwipsToPixelsX(Rk_FlexGrid1.CellWidth))
                txtMover.Visible = True
                txtMover.SelectionStart = 0
                txtMover.SelectionLength = Len(txtMover.Text)
                txtMover.MaxLength = RkLength
                txtMover.BringToFront()
                txtMover.Focus()


            End If
        End If
        Rkcol = 0 : RkRow = 0
        SkCol = 0 : SkRow = 0
        SkLength = 0 : RkLength = 0

    End Sub

    Private Sub optScrlData1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData1.Enter
        On Error Resume Next
        ' All four scroll options write this same hint into Label5 while they have focus. Their
        ' Leave handlers blank it, so no more than one hint is ever shown.
        Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
    End Sub
    Private Sub optScrlData1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData1.KeyPress
        On Error Resume Next

        ' Character code 13 is Enter, so pressing Enter on an option moves focus to cmdAcptPara
        ' and the choice can be accepted from the keyboard.
        If (Asc(eventArgs.KeyChar) = 13) Then
            cmdAcptPara.Focus()
        End If
    End Sub


    Private Sub optScrlData1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData1.Leave
        On Error Resume Next
        ' Clearing the label here stops the hint from staying on screen after focus moves to a
        ' control that does not write its own hint.
        Label5.Text = ""
    End Sub

    Private Sub optScrlData2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData2.Enter
        On Error Resume Next
        Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
    End Sub
    Private Sub optScrlData2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData2.KeyPress
        On Error Resume Next

        If (Asc(eventArgs.KeyChar) = 13) Then
            cmdAcptPara.Focus()
        End If
    End Sub


    Private Sub optScrlData2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData2.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub optScrlData3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData3.Enter
        On Error Resume Next
        Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
    End Sub
    Private Sub optScrlData3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData3.KeyPress
        On Error Resume Next

        If (Asc(eventArgs.KeyChar) = 13) Then
            cmdAcptPara.Focus()
        End If
    End Sub


    Private Sub optScrlData3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData3.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub optScrlData4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData4.Enter
        On Error Resume Next
        Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
    End Sub
    Private Sub optScrlData4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData4.KeyPress
        On Error Resume Next

        If (Asc(eventArgs.KeyChar) = 13) Then
            cmdAcptPara.Focus()
        End If
    End Sub


    Private Sub optScrlData4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData4.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Rk_FlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.DblClick
        On Error Resume Next
        ' A double-click on any grid cell calls Rk_ShowFontDialogboxNew, and the clicked cell is
        ' not passed to it.
        Call Rk_ShowFontDialogboxNew()
    End Sub
    Private Sub Rk_FlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.EnterCell
        On Error Resume Next
        ' Row 0 is the header row, so only data cells turn lime. Nothing here restores the old
        ' colour, so a cell stays lime after focus leaves it.
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
        ' Runs on every cell entry, header row included.
        Call Rk_ShowDescFieldName()
    End Sub

End Class
