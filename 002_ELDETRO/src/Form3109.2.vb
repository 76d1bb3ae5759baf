' Handles the events of a product-entry form built around MSHFlexGrid2, a pop-up grid of batches.
' Picking a row by double-click or Enter copies the product name and number, batch, an optional
' expiry date, the MRP and one chosen rate into the entry boxes, then hides the grid. On each
' pick, the useexpdate flag in the Parameter table decides whether the grid has an expiry column,
' which moves every later column right by one. The picked product number is stored in
' TextPrd.AccessibleDescription, and Text19 later passes it to the multi-unit panel loader.
' Numeric boxes refuse non-numeric text on Validating unless isFormClosing is set.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll.Module1
Partial Friend Class Form3109
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, the Text12, Text14 and Text19 Validating handlers always clear Cancel, so
    ''' non-numeric text cannot keep focus trapped while the form shuts.
    ''' </summary>
    Dim isFormClosing As Boolean
    ''' <summary>
    ''' Passed to the multi-unit panel loader from Text19_KeyPress along with the product number and
    ''' batch.
    ''' </summary>
    Public dtMUnitRelease As DataTable
    ''' <summary>
    ''' A value of 1 turns on the multi-unit panel for digits typed into Text19, even when
    ''' pms.sectorId is not 5.
    ''' </summary>
    Public useMultiUnit As Integer

    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text21 As System.Windows.Forms.MaskedTextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Copies the clicked grid row into the entry boxes, then hides the grid and moves focus on.
    ''' The Parameter table is read on every click only to fetch the useexpdate flag, which picks
    ''' the column layout used below.
    ''' </summary>
    Private Sub MSHFlexGrid2_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.DblClick
        On Error Resume Next
        Dim St, s, sr As String
        Dim NO, col, row As Integer
        Dim Qty As Double
        Dim SqlSr As String
        Dim rssr As New Recordset
        Dim rs1Sr As New Recordset
        If rs1Sr.State = 1 Then rs1Sr.Close()
        SqlSr = "Select * from Parameter"
        rs1Sr.Open(SqlSr, G_Con, 3, -1)
        col = MSHFlexGrid2.Col
        row = MSHFlexGrid2.Row
        ' The current cell's text must be a positive number. A zero, blank or text cell makes the
        ' click do nothing and leaves the grid showing.
        Qty = Val(MSHFlexGrid2.Text)
        If Qty <= 0 Then Exit Sub
        ' With Option Strict Off, column 0 is converted to Integer here. Non-numeric text raises
        ' an error that On Error Resume Next skips, so NO stays 0 and focus goes back to TextPrd
        ' below.
        NO = MSHFlexGrid2.TextMatrix(row, 0)
        If Val(NO) > 0 Then
            If rssr.State = 1 Then rssr.Close()
            sr = "Select * from Product where pno1=" & Val(NO) & ""
            rssr.Open(sr, G_Con, 3, -1)
            s = MSHFlexGrid2.TextMatrix(row, 1)
            TextPrd.Text = s
            ' The product number is kept out of sight on TextPrd so that Text19_KeyPress can read
            ' it back without another lookup.
            TextPrd.AccessibleDescription = NO
            ' With expiry in use, column 3 holds the expiry date and each later field sits one
            ' column to the right of the batch-only layout. For example, the batch is in column 4
            ' rather than 3, and the MRP in column 9 rather than 8.
            If rs1Sr.Fields("useexpdate").Value = True Then
                ' date and batch change
                Text21.Text = VB.Format(MSHFlexGrid2.TextMatrix(row, 3), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                Text13.Text = MSHFlexGrid2.TextMatrix(row, 4)
                Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(row, 9)))
                ' Text3 names which price goes into Text8. Purchase, trade and sale are in columns
                ' 6–8, InstRate in 10, MSRRate in 11 and NetRate in 13. If Text3 matches none of
                ' these names, Text8 keeps its old value.
                If Text3.Text = "PurchaseRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 6)))
                ElseIf Text3.Text = "NetRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 13)))
                ElseIf Text3.Text = "TradeRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 7)))
                ElseIf Text3.Text = "SaleRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 8)))
                ElseIf Text3.Text = "MSRRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 11)))
                ElseIf Text3.Text = "InstRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 10)))
                ElseIf Text3.Text = "MRP" Then
                    ' MRP reads the same column as Text43 but is fixed to two decimals, so 45.5
                    ' becomes "45.50" while the other rates go through pms.DecimalUpto24Num.
                    Text8.Text = VB.Format(Val(MSHFlexGrid2.TextMatrix(row, 9)), "#######0.00")
                End If
            Else
                ' only batch change
                Text13.Text = MSHFlexGrid2.TextMatrix(row, 3)
                Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(row, 8)))
                If Text3.Text = "PurchaseRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 5)))
                ElseIf Text3.Text = "NetRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 12)))
                ElseIf Text3.Text = "TradeRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 6)))
                ElseIf Text3.Text = "SaleRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 7)))
                ElseIf Text3.Text = "MSRRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 10)))
                ElseIf Text3.Text = "InstRate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 9)))
                ElseIf Text3.Text = "MRP" Then
                    Text8.Text = VB.Format(Val(MSHFlexGrid2.TextMatrix(row, 8)), "#######0.00")
                End If
            End If
            ' The grid layout is cleared only after a valid product row has been copied, so a row
            ' with NO of 0 leaves the grid contents as they were.
            MSHFlexGrid2.ClearStructure()
        Else
        End If

        ' A real product sends the user on to Text43. Otherwise focus returns to TextPrd so the
        ' product can be entered again. The grid is hidden either way.
        If Val(NO) > 0 Then
            Text43.Focus()
            MSHFlexGrid2.Visible = False
        Else
            TextPrd.Focus()
            MSHFlexGrid2.Visible = False
        End If
        St = Nothing
        s = Nothing
        sr = Nothing
        NO = 0
        Qty = 0
        row = 0
        col = 0
        SqlSr = Nothing
        If Not rssr Is Nothing Then
            rssr.Close()
        End If
        rssr = Nothing
        If Not rs1Sr Is Nothing Then
            rs1Sr.Close()
        End If
        rs1Sr = Nothing
        Exit Sub

    End Sub

    ''' <summary>
    ''' Lime marks the active cell. Row 0 is never recoloured. Together with LeaveCell and Leave,
    ''' which repaint white, this means only one data cell looks highlighted at a time.
    ''' </summary>
    Private Sub MSHFlexGrid2_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.EnterCell
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MSHFlexGrid2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Enter
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub MSHFlexGrid2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Leave
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Key code 27 is Escape. It only closes the grid when no Shift, Ctrl or Alt flag is set,
    ''' returning the user to TextPrd without copying anything.
    ''' </summary>
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 27 And eventArgs.shift = 0 Then
            TextPrd.Focus()
            MSHFlexGrid2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enter (key 13) on a grid row does the same copy as a double-click, using the same column
    ''' layout for each useexpdate setting. Any other key only opens and closes the Parameter
    ''' recordset.
    ''' </summary>
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        Dim St, s, sr As String
        Dim NO, col, row, Qty As Integer
        Dim SqlSr As String
        Dim rssr As New Recordset
        Dim rs1Sr As New Recordset
        If rs1Sr.State = 1 Then rs1Sr.Close()
        SqlSr = "Select * from Parameter"
        rs1Sr.Open(SqlSr, G_Con, 3, -1)
        If eventArgs.keyAscii = 13 Then
            col = MSHFlexGrid2.Col
            row = MSHFlexGrid2.Row
            ' Qty is an Integer here, so the cell value is rounded first. A cell holding 0.4
            ' becomes 0 and exits, whereas the double-click handler, which keeps a Double, would
            ' accept it.
            Qty = Val(MSHFlexGrid2.Text)
            If Qty <= 0 Then Exit Sub
            NO = MSHFlexGrid2.TextMatrix(row, 0)
            If Val(NO) > 0 Then
                If rssr.State = 1 Then rssr.Close()
                sr = "Select * from Product where pno1=" & Val(NO) & ""
                rssr.Open(sr, G_Con, 3, -1)
                s = MSHFlexGrid2.TextMatrix(row, 1)
                St = s + "   " + NO
                TextPrd.Text = s
                TextPrd.AccessibleDescription = NO
                If rs1Sr.Fields("useexpdate").Value = True Then
                    ' date and batch change
                    Text21.Text = VB.Format(CDate(MSHFlexGrid2.TextMatrix(row, 3)), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Text13.Text = MSHFlexGrid2.TextMatrix(row, 4)
                    Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(row, 9)))
                    If Text3.Text = "PurchaseRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 6)))
                    ElseIf Text3.Text = "NetRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 13)))
                    ElseIf Text3.Text = "TradeRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 7)))
                    ElseIf Text3.Text = "SaleRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 8)))
                    ElseIf Text3.Text = "MSRRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 11)))
                    ElseIf Text3.Text = "InstRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 10)))
                    ElseIf Text3.Text = "MRP" Then
                        Text8.Text = VB.Format(Val(MSHFlexGrid2.TextMatrix(row, 9)), "#######0.00")
                    End If
                Else
                    ' only batch change
                    Text13.Text = MSHFlexGrid2.TextMatrix(row, 3)
                    Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(row, 8)))
                    If Text3.Text = "PurchaseRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 5)))
                    ElseIf Text3.Text = "NetRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 12)))
                    ElseIf Text3.Text = "TradeRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 6)))
                    ElseIf Text3.Text = "SaleRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 7)))
                    ElseIf Text3.Text = "MSRRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 10)))
                    ElseIf Text3.Text = "InstRate" Then
                        Text8.Text = pms.DecimalUpto24Num(Val(MSHFlexGrid2.TextMatrix(row, 9)))
                    ElseIf Text3.Text = "MRP" Then
                        Text8.Text = VB.Format(Val(MSHFlexGrid2.TextMatrix(row, 8)), "#######0.00")
                    End If
                End If
                MSHFlexGrid2.ClearStructure()
            Else
            End If

            If Val(NO) > 0 Then
                Text43.Focus()
                MSHFlexGrid2.Visible = False
            Else
                TextPrd.Focus()
                MSHFlexGrid2.Visible = False
            End If
        End If
        St = Nothing
        s = Nothing
        sr = Nothing
        NO = 0
        Qty = 0
        row = 0
        col = 0
        SqlSr = Nothing
        If Not rssr Is Nothing Then
            rssr.Close()
        End If
        rssr = Nothing
        If Not rs1Sr Is Nothing Then
            rs1Sr.Close()
        End If
        rs1Sr = Nothing
        Exit Sub
    End Sub

    Private Sub MSHFlexGrid2_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid2.MouseMoveEvent
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' The box turns lime when entered and its text is selected through TextSelect, so typing
    ''' replaces the old value.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.Lime
        TextSelect((Text1))
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Every edit to Text12, including each keystroke, makes ReleaseCalTotal recompute from the
    ''' whole form.
    ''' </summary>
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        ReleaseCalTotal(Me)
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Call TextSelect((Text12))
        ' When Text9 already holds a positive number, Text12 is skipped and focus jumps straight
        ' to Command1. The lime colour below is still applied.
        If Val(Text9.Text) > 0 Then Command1.Focus()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' The character is passed through KeyValidate after KeyF, and its result replaces the
        ' typed key.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        Text12.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only box passes, while any non-numeric text such as "12a" sets Cancel
    ''' and keeps focus in the box.
    ''' </summary>
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
        Else
            If IsNumeric(Text12.Text) = False Then
                If Text12.Text.Trim.Length > 0 Then eventArgs.Cancel = True
            End If
            eventArgs.Cancel = eventArgs.Cancel
        End If
    End Sub

    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Call TextSelect((Text13))
        ' An empty batch box cannot be entered directly: focus is sent back to TextPrd, so a batch
        ' is normally filled by picking a grid row.
        If Text13.Text.Trim.Length = 0 Then TextPrd.Focus()
        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        ' Codes 97–122 are lowercase a–z. Subtracting 32 gives the uppercase letter, so 'b' (98)
        ' becomes 'B' (66) and batch text is always stored in capitals.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        End If
        KeyF(eventArgs)
    End Sub

    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        TextSelect((Text14))
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Same rule as Text12: a blank box passes, any other non-numeric text cancels, and the check
    ''' is skipped while isFormClosing is set.
    ''' </summary>
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
        Else
            If IsNumeric(Text14.Text) = False Then
                If Text14.Text.Trim.Length > 0 Then eventArgs.Cancel = True
            End If
            eventArgs.Cancel = eventArgs.Cancel
        End If
    End Sub

    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Call TextSelect((Text19))
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' Keys.Next is Page Down. Pressing it in this box runs Command1_Click directly, without
        ' moving focus to the button.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Call Command1_Click(eventSender, System.EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Keys are filtered by KeyF and KeyValidate first. Only a digit that survives that filtering
    ''' can open the multi-unit panel.
    ''' </summary>
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

        'excise unit no. strip by strip

        If IsNumeric(eventArgs.KeyChar) Then
            ' The panel is used only for sector 5 or when useMultiUnit is 1. Otherwise digits are
            ' simply typed into the box.
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                Dim ExciseResp As String = String.Empty
                Dim pmsUC_CV As New pmsClsMultiUnit_UC

                Dim FocusNm As String = String.Empty

                If Text8.TabStop = True Then FocusNm = Text8.Name
                ' The loader gets the product number saved on TextPrd by the grid pick, the batch
                ' in Text13, dtMUnitRelease and the unit number from lblUnitNo, together with the
                ' names of the boxes it works with.
                ExciseResp = pmsUC_CV.dmLoadMultiUnitPanelForRetail(Text19, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), CType(TextPrd.AccessibleDescription, Long), Text13.Text, dtMUnitRelease, False, Text51.Text, Text8.Name, Text23.Name, Text19.Name, "F", Text78)
                ' A reply of "Y" marks the key as handled, so the digit does not land in Text19.
                ' Any other reply lets it through.
                If ExciseResp = "Y" Then eventArgs.Handled = True
            End If
        End If

        ''End of  excise unit no. strip by strip

    End Sub

    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        Text19.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Same rule as Text12: a blank box passes, any other non-numeric text cancels, and the check
    ''' is skipped while isFormClosing is set.
    ''' </summary>
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
        Else
            If IsNumeric(Text19.Text) = False Then
                If Text19.Text.Trim.Length > 0 Then eventArgs.Cancel = True
            End If
            eventArgs.Cancel = eventArgs.Cancel
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Call TextSelect((Text21))
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        Text21.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' This handler does not look at isFormClosing. A value that is not a date is accepted only
    ''' when IsMaskDateBlankExp returns True for it; otherwise Cancel is set and focus is put back.
    ''' </summary>
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        Dim result As Boolean
        If IsDate(Text21.Text) = False Then
            result = IsMaskDateBlankExp(Text21, UseDateInDMY)
            If Not result Then
                eventArgs.Cancel = True
                Text21.Focus()
            End If
        Else
            ' A value that already parses as a date is passed to Sk_ValidMSKDateMMYY instead of
            ' being cancelled.
            PmsUtl.Sk_ValidMSKDateMMYY(Text21)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        result = False
    End Sub

    ''' <summary>
    ''' Each time Text23 is entered, Text19 is emptied, so a value from an earlier line is never
    ''' carried into the next entry.
    ''' </summary>
    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Dim J As Integer
        TextSelect(Text23)
        J = 0
        Text19.Text = ""
        Text23.BackColor = System.Drawing.Color.Lime
        J = 0
    End Sub

End Class
