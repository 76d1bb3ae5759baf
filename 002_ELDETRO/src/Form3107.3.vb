' Event handlers for a stock hold entry screen that let the user pick a product row from grids and
' fill the entry boxes from it. A double-click or Enter on MSHFlexGrid2 copies the row's product
' number, name, quantity fields and one chosen rate into TextPrd, Text13, Text43 and Text8. The
' useexpdate flag of the Parameter table decides the column positions, and the text in Text3
' decides which rate is copied. TextPrd.AccessibleDescription carries the picked product number
' onward, and Text19's key handler passes it to the multi-unit panel. The grids share one
' highlighting scheme: the current data cell turns lime and goes back to white when left. The
' numeric boxes reject non-numeric text on validation.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Windows.Forms.Form
Imports ADODB
Imports pmsCommonNet4v2.Common

Imports VB = Microsoft.VisualBasic
Imports MANTRA.MFS100
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Friend Class Form3107
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A double-click on ListGrid hands the whole form to HoldListProdAddUp, and Enter in
    ''' ListGrid_KeyPressEvent takes the same route.
    ''' </summary>
    Private Sub ListGrid_DblClick(eventSender As Object, eventArgs As EventArgs) Handles ListGrid.DblClick
        HoldListProdAddUp(Me)
    End Sub

    Private Sub ListGrid_KeyDownEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles ListGrid.KeyDownEvent
        On Error Resume Next

        ' Key code 27 is Escape: Command2 is coloured red and receives focus.
        If eventArgs.keyCode = 27 Then
            Command2.BackColor = System.Drawing.Color.Red
            Command2.Focus()
        Else
            ' And binds tighter than Or, so this reads as (shift -1 with key 65) or (no modifier
            ' with key 120, which is F9).
            If eventArgs.shift = -1 And eventArgs.keyCode = 65 Or eventArgs.shift = 0 And eventArgs.keyCode = 120 Then
                TextPrd.Focus()
            End If
        End If
        ' This check runs whatever the Escape test decided. Shift 2 is the Ctrl bit of the grid's
        ' shift mask, so Ctrl+A or a plain F9 moves focus to the product box.
        If eventArgs.shift = 2 And eventArgs.keyCode = 65 Or eventArgs.shift = 0 And eventArgs.keyCode = 120 Then
            TextPrd.Focus()
        End If

    End Sub

    Private Sub ListGrid_KeyPressEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles ListGrid.KeyPressEvent
        On Error Resume Next
        ' Key ascii 13 is Enter, which gives the keyboard the same path as a double-click.
        If eventArgs.keyAscii = 13 Then HoldListProdAddUp(Me)
    End Sub

    Private Sub MSHFlexGrid1_EnterCell(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        ' Row 0 is the header row, so only data cells are highlighted. The Enter handler below
        ' repeats this so the cell is coloured whether focus arrives by moving between cells or by
        ' entering the control.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    Private Sub MSHFlexGrid1_Enter(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    ''' <summary>
    ''' Restores white on the cell being left, pairing with the lime set on entry so that a single
    ''' data cell stays highlighted at a time.
    ''' </summary>
    Private Sub MSHFlexGrid1_LeaveCell(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid1_Leave(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseMoveEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
        On Error Resume Next
        Dim TTstr As String = String.Empty
        TTstr = "MSHFlexGrid1."
        ' Shows a balloon info tooltip titled Stock Hold Entry on the grid's window handle each
        ' time the mouse moves over it.
        ShowToolTip(MSHFlexGrid1.hWnd, TTstr, "Stock Hold Entry", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        TTstr = Nothing
    End Sub

    Private Sub MSHFlexGrid2_DblClick(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid2.DblClick
        On Error Resume Next
        Dim flname As String = String.Empty
        Dim aa As String = String.Empty
        Dim hh As String = String.Empty
        Dim  tmpRow, tmpCol As Integer

        'Product-------------------------------------------------------------------------
        Dim strP As String = String.Empty
        Dim strstockp As String = String.Empty
        Dim rspno As New Recordset
        Dim rsP As New Recordset

        ' Parameter is read first because its useexpdate field decides the grid's column layout.
        ' The value is taken from the row the freshly opened recordset is positioned on.
        If rspno.State = 1 Then rspno.Close()
        strstockp = "Select * from Parameter"
        rspno.Open(strstockp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        tmpCol = MSHFlexGrid2.Col
        tmpRow = MSHFlexGrid2.Row

        ' Column 0 holds the product number. Val turns it into a number, so a blank or non-numeric
        ' cell gives 0 and skips the copy, while a text such as 12A gives 12.
        hh = MSHFlexGrid2.get_TextMatrix(tmpRow, 0)
        If Val(hh) > 0 Then

            If rsP.State = 1 Then rsP.Close()
            strP = "Select * from Product where pno1=" & Val(hh) & ""
            rsP.Open(strP, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            aa = MSHFlexGrid2.get_TextMatrix(tmpRow, 1)
            flname = aa & "   " & hh
            ' The name is shown in TextPrd, and the product number is kept in its
            ' AccessibleDescription, which Text19_KeyPress later passes to the multi-unit panel.
            TextPrd.Text = aa
            TextPrd.AccessibleDescription = hh

            ' When expiry dates are on, column 3 holds the expiry date and every later column sits
            ' one place to the right of the layout in the Else branch. For example, SaleRate is
            ' read from column 8 here and from column 7 there.
            If rspno.Fields("useexpdate").Value = True Then
                ' UseDateInDMY picks a day/month/year display, otherwise month/year only. Under On
                ' Error Resume Next, a cell that CDate cannot convert leaves Text21 unchanged, and
                ' the following fields are still filled.
                Text21.Text = Format(CDate(MSHFlexGrid2.get_TextMatrix(tmpRow, 3)), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                Text13.Text = MSHFlexGrid2.get_TextMatrix(tmpRow, 4)
                Text43.Text = Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 9))
                ' Text3 names the rate to copy into Text8, and only the seven names tested here
                ' match; any other text leaves Text8 as it was. MRP reads the same column as
                ' Text43 and is formatted to two decimals, so 125.5 becomes 125.50, while the
                ' other rates go through DecimalUpto24Num.
                If Text3.Text = "PurchaseRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 6))) Else If Text3.Text = "NetRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 13))) Else If Text3.Text = "TradeRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 7))) Else If Text3.Text = "SaleRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 8))) Else If Text3.Text = "MSRRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 11))) Else If Text3.Text = "InstRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 10))) Else If Text3.Text = "MRP" Then Text8.Text = Format(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 9)), "#######0.00")
            Else
                Text13.Text = MSHFlexGrid2.get_TextMatrix(tmpRow, 3)
                Text43.Text = Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 8))

                ' Same selection as the expiry branch with every column number one lower, because
                ' there is no expiry column.
                If Text3.Text = "PurchaseRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 5))) Else If Text3.Text = "NetRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 12))) Else If Text3.Text = "TradeRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 6))) Else If Text3.Text = "SaleRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 7))) Else If Text3.Text = "MSRRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 10))) Else If Text3.Text = "InstRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 9))) Else If Text3.Text = "MRP" Then Text8.Text = Format(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 8)), "#######0.00")
            End If
            ' Clears the grid's rows and columns once the picked values have been copied out.
            MSHFlexGrid2.ClearStructure()
        Else
        End If

        ' A valid pick moves on to Text43, otherwise focus goes back to TextPrd. The grid is
        ' hidden in both cases.
        If Val(hh) > 0 Then
            Text43.Focus()
            MSHFlexGrid2.Visible = False
        Else

            TextPrd.Focus()
            MSHFlexGrid2.Visible = False
        End If

        flname = Nothing
        aa = Nothing
        strP = Nothing
        hh = Nothing
        tmpRow = Nothing
        tmpCol = Nothing
        strstockp = Nothing
        rspno = Nothing
        rsP = Nothing
    End Sub

    Private Sub MSHFlexGrid2_EnterCell(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid2.EnterCell
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    Private Sub MSHFlexGrid2_Enter(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid2.Enter
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    Private Sub MSHFlexGrid2_LeaveCell(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid2_Leave(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid2.Leave
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid2_KeyDownEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        ' Plain Escape, with no Shift, Ctrl or Alt, abandons the pick list: the grid is hidden and
        ' focus returns to the product box.
        If eventArgs.keyCode = 27 And eventArgs.shift = 0 Then
            TextPrd.Focus()
            MSHFlexGrid2.Visible = False

        End If

    End Sub

    Private Sub MSHFlexGrid2_KeyPressEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next

        Dim flname As String = String.Empty
        Dim aa As String = String.Empty
        Dim hh As String = String.Empty
        Dim  tmpRow, tmpCol As Integer

        'Product-------------------------------------------------------------------------
        Dim strP As String = String.Empty
        Dim strstockp As String = String.Empty
        Dim rspno As New Recordset
        Dim rsP As New Recordset

        ' Parameter is opened before the key is checked, so each key press in this grid runs the
        ' query, although only Enter uses the result.
        If rspno.State = 1 Then rspno.Close()
        strstockp = "Select * from Parameter"
        rspno.Open(strstockp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Enter (13) performs the same row pick as MSHFlexGrid2_DblClick, with identical column
        ' layouts, so a change to one pick routine has to be made in the other as well.
        If eventArgs.keyAscii = 13 Then
            tmpCol = MSHFlexGrid2.Col
            tmpRow = MSHFlexGrid2.Row
            hh = MSHFlexGrid2.get_TextMatrix(tmpRow, 0)
            If Val(hh) > 0 Then

                If rsP.State = 1 Then rsP.Close()
                strP = "Select * from Product where pno1=" & Val(hh) & ""
                rsP.Open(strP, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                aa = MSHFlexGrid2.get_TextMatrix(tmpRow, 1)
                flname = aa & "   " & hh
                TextPrd.Text = aa
                TextPrd.AccessibleDescription = hh


                ' Expiry-date layout: from column 3 on, each field sits one place to the right of
                ' the Else branch, matching the double-click handler.
                If rspno.Fields("useexpdate").Value = True Then
                    Text21.Text = Format(CDate(MSHFlexGrid2.get_TextMatrix(tmpRow, 3)), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Text13.Text = MSHFlexGrid2.get_TextMatrix(tmpRow, 4)
                    Text43.Text = Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 9))
                    If Text3.Text = "PurchaseRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 6))) Else If Text3.Text = "NetRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 13))) Else If Text3.Text = "TradeRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 7))) Else If Text3.Text = "SaleRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 8))) Else If Text3.Text = "MSRRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 11))) Else If Text3.Text = "InstRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 10))) Else If Text3.Text = "MRP" Then Text8.Text = Format(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 9)), "#######0.00")
                Else
                    Text13.Text = MSHFlexGrid2.get_TextMatrix(tmpRow, 3)
                    Text43.Text = Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 8))

                    If Text3.Text = "PurchaseRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 5))) Else If Text3.Text = "NetRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 12))) Else If Text3.Text = "TradeRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 6))) Else If Text3.Text = "SaleRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 7))) Else If Text3.Text = "MSRRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 10))) Else If Text3.Text = "InstRate" Then Text8.Text = DecimalUpto24Num(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 9))) Else If Text3.Text = "MRP" Then Text8.Text = Format(Val(MSHFlexGrid2.get_TextMatrix(tmpRow, 8)), "#######0.00")
                End If
                MSHFlexGrid2.ClearStructure()
            Else
            End If

            If Val(hh) > 0 Then
                Text43.Focus()
                MSHFlexGrid2.Visible = False
            Else

                TextPrd.Focus()
                MSHFlexGrid2.Visible = False
            End If

        End If

        flname = Nothing
        aa = Nothing
        strP = Nothing
        hh = Nothing
        tmpRow = Nothing
        tmpCol = Nothing
        strstockp = Nothing
        rspno = Nothing
        rsP = Nothing

    End Sub

    Private Sub ListGrid_EnterCell(eventSender As Object, eventArgs As EventArgs) Handles ListGrid.EnterCell
        On Error Resume Next
        If ListGrid.Row > 0 Then ListGrid.CellBackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub ListGrid_Enter(eventSender As Object, eventArgs As EventArgs) Handles ListGrid.Enter
        On Error Resume Next
        ' asCheckFocus works as a one-shot redirect. When it is 1, entering ListGrid sends focus
        ' straight to TextPrd, and resetting it to 0 lets later entries stay in the grid.
        If asCheckFocus = 1 Then
            TextPrd.Focus()
            asCheckFocus = 0
        End If
        If ListGrid.Row > 0 Then ListGrid.CellBackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub ListGrid_LeaveCell(eventSender As Object, eventArgs As EventArgs) Handles ListGrid.LeaveCell
        On Error Resume Next
        If ListGrid.Row > 0 Then ListGrid.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub ListGrid_Leave(eventSender As Object, eventArgs As EventArgs) Handles ListGrid.Leave
        On Error Resume Next
        If ListGrid.Row > 0 Then ListGrid.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text1_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub

    Private Sub Text1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text12_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        ' Every change to Text12's text recalculates the form's totals through HoldCalTotal,
        ' including changes made by code.
        HoldCalTotal(Me)
    End Sub
    Private Sub Text12_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
        ' When Text9 is positive, Text12 is skipped and focus goes to Command1, though the lime
        ' colour below is still applied.
        If Val(Text9.Text) > 0 Then
            Command1.Focus()
        End If

        Text12.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text12_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' After KeyF has seen the key, the typed character is replaced by the code KeyValidate
        ' returns for it. The next line then rebuilds that character through Asc and Chr.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc((eventArgs.KeyChar)))
    End Sub

    Private Sub Text12_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text12.Leave
        Text12.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text12_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        ' Blank or whitespace-only text is allowed. Non-empty text that is not numeric cancels
        ' validation and keeps focus in the box, so 12.5 passes but 12x does not.
        If Not IsNumeric(Text12.Text) Then
            If Text12.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True

            End If
        End If
    End Sub

    Private Sub Text13_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text13.Enter

        On Error Resume Next
        Text13.SelectAll()
        ' Text13 is filled from the picked grid row, so when it is empty the user is sent back to
        ' TextPrd to choose a product.
        If Text13.Text.Trim.Length = 0 Then TextPrd.Focus()
        Text13.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text13_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text13_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        ' Lower-case letters a to z (codes 97 to 122) are shifted down by 32 to upper case before
        ' KeyF runs, so 98 'b' becomes 66 'B'.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        KeyF(eventArgs)
    End Sub

    Private Sub Text13_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text13.Leave
        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()

        Text14.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text14_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc((eventArgs.KeyChar)))
    End Sub

    Private Sub Text14_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text14.Leave
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Same rule as Text12_Validating: empty text is accepted, and non-empty non-numeric text keeps
    ''' focus.
    ''' </summary>
    Private Sub Text14_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        If Not IsNumeric(Text14.Text) Then
            If Text14.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text19_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()

        Text19.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text19_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Page Down calls Command1's click handler directly, as if the button were pressed, after
        ' Keyb has already processed the key.
        If eventArgs.KeyCode = Keys.PageDown Then
            Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub

    Private Sub Text19_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc((eventArgs.KeyChar)))

        ' Only digit characters can open the multi-unit panel, and only when sectorId is 5 or
        ' useMultiUnit is 1.
        If IsNumeric(eventArgs.KeyChar) Then
            If sectorId = 5 Or useMultiUnit = 1 Then
                Dim outRes As String = String.Empty
                Dim objHold As New pmsClsMultiUnit_UC
                Dim nextFocus As String
                If Text8.TabStop Then nextFocus = Text8.Name
                ' The unit number comes from lblUnitNo through Val and CInt, so an empty label
                ' gives 0. The product number is the one the grid pick stored in
                ' TextPrd.AccessibleDescription, passed together with Text13 and dtMUnitHold.
                outRes = objHold.dmLoadMultiUnitPanelForRetail(
                                            Text19,
                                            txtStripBoxLocation,
                                            PmsUCMultiUnit1,
                                            CInt(Val(lblUnitNo.Text)),
                                            TextPrd.AccessibleDescription, Text13.Text, dtMUnitHold, False, lblPack.Text, Text8.Name, Text23.Name, Text19.Name,
                                            "F", Text78
                                                    )
                ' A result of Y marks the key as handled, so the digit is not typed into Text19.
                If outRes = "Y" Then
                    eventArgs.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub Text19_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text19.Leave
        Text19.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text19_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        ' Same rule as Text12: empty text is accepted, and non-numeric text keeps focus in Text19.
        If Not IsNumeric(Text19.Text) Then
            If Text19.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub


End Class
