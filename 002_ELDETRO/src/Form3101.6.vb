' Handles the product-entry and item-grid events of Form3101. Entering a product in TextPrd checks
' its name against the product table and shows its rack, then looks up its pack size and unit from
' the number kept in TextPrd.AccessibleDescription. That unit and product number later feed the
' multi-unit quantity panel opened from Text23. The grid supports type-to-search, and Enter or a
' double-click adds the chosen row through Module3101. Closing the form rejects the pending
' breakage entries and resets the form's counters.
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll

Partial Public Class Form3101
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' Shows the rack of the product found in TextPrd_Validating, or a blank when the product has
	''' no rack.
	''' </summary>
	Public WithEvents Label6 As System.Windows.Forms.Label
#End Region 

    ''' <summary>
    ''' In the code here these two are only reset, to 0 and False, when the form closes.
    ''' </summary>
    Dim less As Double
    Dim DrpCm As Boolean

    Private Sub TextPrd_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next

        ' Cancel is a local copy and only reaches the event at the end; setting eventArgs.Cancel
        ' to True keeps focus in TextPrd after an unknown name.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim str, strno As String
        strno = String.Empty
        str = String.Empty
        ' Runs before the empty check, so the finder is called even when the box is blank.
        strno = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
        str = TextPrd.Text.Trim
        If str = "" Then
            Exit Sub
        End If
        ' The name lookup uses the product3 index with the trimmed text as key. Afterwards the
        ' index goes back to product1, the number-keyed index that TextPrd_LostFocus seeks on.
        pms.Mytable8.Index = "product3"

        pms.Mytable8.Seek("=", str)
        If pms.Mytable8.NoMatch = True Then
            MsgBox("Invalid Entry")
            Cancel = True
        Else
            ' A null rack is shown as a blank label and is not an error.
            If Not IsDBNull(pms.Mytable8.Fields("rack").Value) Then
                Label6.Text = "Rack :" & pms.Mytable8.Fields("rack").Value
            Else
                Label6.Text = " "
            End If
        End If
        pms.Mytable8.Index = "product1"
        eventArgs.Cancel = Cancel
        str = Nothing
        strno = Nothing
    End Sub
    Private Sub MaskEdBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus

        On Error Resume Next
        MaskEdBox2.SelectAll()
    End Sub
    Private Sub MaskEdBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox1.GotFocus

        On Error Resume Next
        MaskEdBox1.SelectAll()
    End Sub
    Private Sub TextPrd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.LostFocus

Dim str, str1, strno1 As String
Dim Irate As Double
On Error Resume Next
    str = String.Empty
    str1 = String.Empty
    strno1 = String.Empty		

   
    ' Restores the normal colours of the product box and Label14 whenever focus leaves the product
    ' box.
    TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    strno1 = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
    str = TextPrd.Text
    If str = "" Then
        Exit Sub
    End If

    ' The product number is read from AccessibleDescription, not from the visible text. Val turns
    ' an empty or non-numeric value into 0 for the seek.
    str1 = TextPrd.AccessibleDescription
    pms.Mytable8.Index = "product1"
    pms.Mytable8.Seek("=", Val(str1))
    If pms.Mytable8.NoMatch = False Then

        ' Pack size is shown as "pack1 X pack2", so pack1 10 and pack2 15 display as "10 X 15".
        Text51.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim
        ' The unit number stored here is later passed through CInt to the multi-unit panel in
        ' Text23_GotFocus.
        lblUnitNo.Text = pms.Mytable8.Fields("unit").Value

    End If
    str1 = Nothing
    str = Nothing
    strno1 = Nothing
    Irate = 0
End Sub
    ''' <summary>
    ''' These KeyDown handlers all pass the key to Keyb, so each control gets the same keyboard
    ''' handling.
    ''' </summary>
    Private Sub MaskEdBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub cmdAddlInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdAddlInfo.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text43_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Command1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Command2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Command4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Command5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command5.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Command3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown

        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub grdItemList_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles grdItemList.KeyPress

        On Error Resume Next
        Dim Len1 As Integer
        ' Esc moves focus to Command2 when the grid has rows, otherwise to Command3.
        If VB.Asc(EventArgs.KeyChar) = 27 Then
            If grdItemList.Rows.Count > 0 Then
                Command2.Focus()
            Else
                grdItemList.Rows(-1).Cells(0).Selected = True
                Command3.Focus()
            End If
        End If
        ' Backspace is consumed by setting KeyChar to Chr(0), so the grid never sees it. Instead
        ' the search text loses its last character, for example "AB" becomes "A". The Chr(0) also
        ' keeps the next step from appending it.
        If EventArgs.KeyChar = Chr(8) Then
            EventArgs.KeyChar = Chr(0)
            Len1 = Len(lblMSHSearch.Text)
            If Len1 > 0 Then
            Else
                Exit Sub
            End If
            Len1 = Len(lblMSHSearch.Text) - 1
            CurText = Mid(Trim(lblMSHSearch.Text), 1, Len1)
            lblMSHSearch.Text = Trim(CurText)
        End If
        If EventArgs.KeyChar <> Chr(0) Then
            ' Any other character is added in upper case, so typing "a" after "B" gives "BA".
            lblMSHSearch.Text = lblMSHSearch.Text & UCase(EventArgs.KeyChar)
        End If
        ' Searches the column of the current cell for the text built up in lblMSHSearch.
        JKSearchInDataGrid(grdItemList, lblMSHSearch, grdItemList.CurrentCell.ColumnIndex)
    End Sub

    Private Sub grdItemList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdItemList.CellDoubleClick

        On Error Resume Next
        ' A double-click adds the row the same way Enter does in grdItemList_KeyDown.
        Me.Module3101.BreakageListProdAddUpGrd(Me)
    End Sub

    Private Sub grdItemList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdItemList.Leave

        On Error Resume Next
        grdItemList.ClearSelection()
    End Sub

    Private Sub grdItemList_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdItemList.DataSourceChanged

        On Error Resume Next
        grdItemList.ClearSelection()
    End Sub

    Private Sub grdItemList_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles grdItemList.PreviewKeyDown

        On Error Resume Next
        ' Ctrl+A returns focus to the product box.
        If e.Control And e.KeyCode = Keys.A Then TextPrd.Focus()
    End Sub

    Private Sub grdItemList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdItemList.KeyDown

        On Error Resume Next
        If e.KeyCode = Keys.F9 Then TextPrd.Focus()
        If e.KeyCode = Keys.Enter Then
            ' Enter is suppressed so the grid does not move to the next row before the current row
            ' is added.
            e.SuppressKeyPress = True
            Me.Module3101.BreakageListProdAddUpGrd(Me)
        End If
    End Sub

    Private Sub Form3101_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next
        ' Rejects this form's pending breakage entries, keyed by the Text5 value and this window's
        ' handle as a string. The counters and references below are then reset so the next opening
        ' starts from zero.
        Call Me.Module3101.pmsessgballBreakage.JK_RejectAll(Text5.Text, Me.Handle.ToInt32.ToString, 1, 1, Nothing)
        less = 0
        L = 0
        DrpCm = False
        P_PrdCount = 0
        P_ProdForm = Nothing
        KCount = 0
        P_Cl = Nothing
        System.GC.Collect()
    End Sub

    Private Sub PmsUCMultiUnit1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PmsUCMultiUnit1.KeyDown

        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub PmsUCMultiUnit1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PmsUCMultiUnit1.Leave
        ' Copies the panel's total quantity into Text23 when the multi-unit panel loses focus.
        Text23.Text = PmsUCMultiUnit1.txtTotalQty.Text
    End Sub

    Private Sub PmsUCMultiUnit1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PmsUCMultiUnit1.KeyPress

        On Error Resume Next
        ' Enter moves on through KeyF only from the last column of the panel's grid. Enter in any
        ' other column is ignored here.
        If VB.Asc(e.KeyChar) = 13 Then
            If PmsUCMultiUnit1.dg.CurrentCell.ColumnIndex = PmsUCMultiUnit1.dg.Columns.Count - 1 Then
                Call KeyF(e)
            End If

        End If
    End Sub
    Private Sub Text23_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text23.GotFocus
        ' The multi-unit panel is used only when sectorId is 5 or useMultiUnit is 1; otherwise
        ' Text23 is a plain quantity box.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim objMultiUnit_UC As New pmsClsMultiUnit_UC


            ' lblUnitNo and TextPrd.AccessibleDescription must hold numbers here. This handler has
            ' no On Error, so a failed CInt or CLng raises an error. The panel is loaded with the
            ' quantity box, the pack text in Text13, dtMUnitBreakage and the names of the
            ' neighbouring boxes.
            objMultiUnit_UC.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(TextPrd.AccessibleDescription), Text13.Text, dtMUnitBreakage, False, lblbreakage.Text, Text19.Name, Text8.Name, Text23.Name, "Q", Nothing)
            Text23.BackColor = Color.White
        End If
    End Sub
End Class
