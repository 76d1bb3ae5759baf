' Handles the entry, key and validation events for the form's combo boxes: a tax plan, a product
' and serial list, a rate type, a product lookup and a party list filtered by account type. Enter
' handlers fill or default a list and open its drop-down. KeyPress handlers pass keys to KeyF, and
' the shared DrpCm flag makes a first Escape only close an open drop-down while a second moves
' focus. Validating handlers Seek the typed value in a DAO table and cancel the focus change when
' it is not found. On Error Resume Next means a failing step is skipped and the rest of the
' handler still runs.
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll

Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form

    Public WithEvents lblgrdSearch As System.Windows.Forms.Label

    ''' <summary>
    ''' On entering an empty tax combo the first item is selected, so validation has a value to
    ''' seek, and the list is then opened.
    ''' </summary>
    Private Sub CmbTax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbTax.Enter
10:     On Error Resume Next
20:     If CmbTax.Text.Trim = "" Then
30:         Me.CmbTax.SelectedIndex = 0
40:     End If
50:     Me.CmbTax.DroppedDown = True
60: End Sub

    ' Every key press goes to KeyF, unlike Combo1, which checks the key first.
    Private Sub CmbTax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbTax.KeyPress
10:     On Error Resume Next
20:     Call KeyF(eventArgs)
70: End Sub

    ' Leaving the tax field passes this whole form to CompanyorderInCal.
    Private Sub cmbTax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbTax.Leave
10:     On Error Resume Next
20:     Call CompanyorderInCal(Me)
30: End Sub

    ' Seek needs the table's Index set first, so "taxplan1" is chosen before any lookup. A blank
    ' entry is accepted. Any other trimmed text must match a record exactly, or Cancel keeps focus
    ' in the combo.
    Private Sub CmbTax_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles CmbTax.Validating
10:     On Error Resume Next
20:     pms.Mytable70.Index = "taxplan1"
30:     If CmbTax.Text.Trim = "" Then
31:         Exit Sub
32:     End If
40:     pms.Mytable70.Seek("=", CmbTax.Text.Trim)
50:     If pms.Mytable70.NoMatch Then
60:         MsgBox("Invalid Entry")
70:         eventArgs.Cancel = True
80:     End If
90: End Sub

    ' Sets the other-info form's type label to PURORDER, then shows it. Show must come before
    ' Focus, because a control that is not visible cannot take focus.
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
10:     On Error Resume Next
20:     Me.cmdAddlInfo.TabStop = True
25:     pmsFrmOtherInfoPurOrder.lblOtherInfoType.Text = "PURORDER"
30:     pmsFrmOtherInfoPurOrder.Show()
40:     pmsFrmOtherInfoPurOrder.Text1.Focus()
50: End Sub

    Private Sub cmdAddlInfo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAddlInfo.MouseMove
30: End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' DrpCm marks that a drop-down is open; the Escape branches in the KeyPress handlers read it
    ''' and clear it.
    ''' </summary>
    Private Sub Combo1_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.DropDown
        On Error Resume Next
        DrpCm = True
    End Sub

    ''' <summary>
    ''' The list is rebuilt only when its item count differs from the recordset's record count, so
    ''' repeat visits do not reload it. Each item is the product name found in Mytable3 by pcode,
    ''' three spaces, then the trimmed sno. With no match the name part is a single space, so name
    ''' "X" and sno 12 give "X   12", but an unknown pcode gives " 12".
    ''' </summary>
    Private Sub Combo1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Enter
        On Error Resume Next
        Dim RS As Recordset
        Dim Str1 As String = String.Empty
        If Combo1.Items.Count <> RS.RecordCount Then
            Combo1.Items.Clear()
            While Not RS.EOF
                Str1 = " "
                pms.Mytable3.Seek("=", RS.Fields("pcode").Value)
                If Not pms.Mytable3.NoMatch Then
                    Str1 = pms.Mytable3.Fields("pname").Value + "   "
                End If
                Str1 = Str1 + RS.Fields("sno").Value.ToString.Trim

                Combo1.Items.Add(Str1)
                RS.MoveNext()
            End While
        End If
        Combo1.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Enter (13) goes to KeyF. For Escape (27), if the list was dropped down, only DrpCm is
    ''' cleared; otherwise focus moves to the grid.
    ''' </summary>
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
10:     On Error Resume Next
30:     If Asc(eventArgs.KeyChar) = 13 Then
40:         Call KeyF(eventArgs)
50:     ElseIf Asc(eventArgs.KeyChar) = 27 Then
60:         If DrpCm = True Then
70:             DrpCm = False
80:         Else
90:             Me.MSHFlexGrid1.Focus()
110:        End If
120:    End If

130:    eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
140: End Sub

    ' The Up arrow is handled on key-up through Keyb.
    Private Sub Combo1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Call Keyb(eventArgs)
    End Sub

    Private Sub Combo2_DropDown()
        On Error Resume Next
        DrpCm = True
    End Sub

    ''' <summary>
    ''' Enter returns with no action. Escape follows the same two-step DrpCm rule but falls back to
    ''' txtPrdName.
    ''' </summary>
    Private Sub Combo2_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If KeyAscii = 13 Then
            Exit Sub
        ElseIf KeyAscii = 27 Then
            If DrpCm = True Then
                DrpCm = False
            Else
                Me.txtPrdName.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Seeks the party by the numeric value of txtPartyNo through the "party1" index. Val stops at
    ''' the first non-numeric character, so "12A" seeks 12. A match resets ProdForce to 0.
    ''' </summary>
    Private Sub Combo2_Validate(ByRef Cancel As Boolean)
        On Error Resume Next
1:      Dim Myrel As Object
2:      On Error Resume Next
        Myrel.Index = "party1"
        Dim mtext As Short
        mtext = Val(txtPartyNo.Text)
        Myrel.Seek("=", mtext)
        If Myrel.NoMatch Then
            MsgBox("Company Not Found")
            Cancel = True
        Else
            ProdForce = 0
        End If
    End Sub

    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        Combo3.DroppedDown = True
    End Sub

    ''' <summary>
    ''' While chkTmp is checked, a key press moves focus to the grid and unchecks the box instead of
    ''' reaching KeyF. Later presses go to KeyF as usual.
    ''' </summary>
    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
10:     On Error Resume Next
        If Me.chkTmp.CheckState = System.Windows.Forms.CheckState.Checked Then
            Me.MSHFlexGrid1.Focus()
            Me.chkTmp.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If
60:     Call KeyF(eventArgs)
100: End Sub

    ' Restores the white background when focus leaves.
    Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
10:     On Error Resume Next
20:     Me.Combo3.BackColor = System.Drawing.Color.White
30: End Sub

    ' Accepts a blank entry or one of seven rate names. Both sides are upper-cased, so "mrp"
    ' passes, while "Rate" fails and cancels the focus change.
    Private Sub Combo3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        On Error Resume Next
        Dim str1 As String = String.Empty
        str1 = Combo3.Text.Trim.ToUpper
        If str1 = "" Then Exit Sub
        If str1 = "SaleRate".ToUpper Then Exit Sub
        If str1 = "TradeRate".ToUpper Then Exit Sub
        If str1 = "InstRate".ToUpper Then Exit Sub
        If str1 = "PurchaseRate".ToUpper Then Exit Sub
        If str1 = "NetRate".ToUpper Then Exit Sub
        If str1 = "MRP".ToUpper Then Exit Sub
        If str1 = "MSRRATE".ToUpper Then Exit Sub
        MsgBox("Invalid Entry")
        eventArgs.Cancel = True
    End Sub

    ''' <summary>
    ''' Seeks the product by the numeric txtpno through "product1". On a match it fills the pack
    ''' text as "pack1 x pack2" (10 and 6 give "10 x 6"), takes the rate from RateCalculation using
    ''' the rate type in Combo3, and fills the number of cases.
    ''' </summary>
    Private Sub Combo4_Click(ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        On Error Resume Next

        If Me.txtpno.Text.Length > 0 Then

        End If
10:     pms.Mytable8.Index = "product1"
        Dim mtext As Integer
        mtext = Val(txtpno.Text)

40:     pms.Mytable8.Seek("=", mtext)
50:     If pms.Mytable8.NoMatch Then
60:         MsgBox("Product Not Found")
70:         eventArgs.Cancel = True
80:     Else
            Me.Text15.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim + " x " + pms.Mytable8.Fields("pack2").Value.ToString.Trim

90:         Me.Text6.Text = pms.DecimalUpto24Num(RateCalculation(Combo3.Text, mtext, Me))
110:        Me.Text9.Text = pms.Mytable8.Fields("noofcase").Value.ToString.Trim

120:    End If
130: End Sub

    Private Sub Combo4_DropDown()
        On Error Resume Next
        DrpCm = True
    End Sub

    ''' <summary>
    ''' Counts the parties with accounttype 30 and rebuilds the list only when the item count
    ''' differs. MoveFirst runs only when records exist. Each item is "Pname pcode", and an empty
    ''' text selects the first item before the list opens.
    ''' </summary>
    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        On Error Resume Next
        Dim Str1 As String = String.Empty
        Dim RS As Recordset
        Dim Str2 As String = String.Empty
        Dim Str6 As String = String.Empty
        Dim I As Integer = 0
        RS = pms.Db.OpenRecordset("select count (*) as pp from party where accounttype = 30 ", RecordsetTypeEnum.dbOpenDynaset)
        I = RS.Fields("pp").Value
        RS = pms.Db.OpenRecordset("select party.*  from party where accounttype = 30 ", RecordsetTypeEnum.dbOpenDynaset)
        If Combo5.Items.Count <> I Then
            Combo5.Items.Clear()
            If RS.RecordCount > 0 Then RS.MoveFirst()

            While Not RS.EOF
                Str1 = ""
                Str2 = CStr(RS.Fields("Pname").Value)
                Str1 = Str2
                Str1 = Str1 & " " & RS.Fields("pcode").Value
                Combo5.Items.Add(Str1)
                RS.MoveNext()
            End While
        End If
        If Combo5.Text.Trim = "" Then Me.Combo5.SelectedIndex = 0
        Combo5.AllowDrop = True
        Combo5.DroppedDown = True
    End Sub

    Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Restores the white background when focus leaves.
    ''' </summary>
    Private Sub Combo5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Leave
        On Error Resume Next
        Me.Combo5.BackColor = System.Drawing.Color.White
    End Sub
End Class
