' Event handlers for a product entry form. Text fields with a fixed set of values (product
' category, product type, status) accept only a listed value or a blank, compared after trimming
' and uppercasing; pressing Enter, entering the field or double-clicking opens a selection list
' through shared helpers. Elements 0 and 2 of the txtsubgroup array are checked against database
' tables, chosen by index. Columns 0 and 1 of dg hold numeric bounds: typing is limited to digits,
' and a bound that falls in another row's range is cleared. Text7 handles number reservation on
' Escape, and record stepping plus a product list on key release.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Partial Friend Class Form4
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Its Visible state decides whether a product-type selection passes focus to ChkLoose or to
    ''' txtITC.
    ''' </summary>
    Public WithEvents ChkLoose As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Blank passes, so the field is optional; any other text must be one of the five categories or
    ''' validation is cancelled and focus stays. For example, " nil rated " becomes "NIL RATED" and
    ''' passes, while "GST" shows the message.
    ''' </summary>
    Private Sub txtProdCategory_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtProdCategory.Validating
        On Error Resume Next
        Dim TempEnterVaue As String = String.Empty
        TempEnterVaue = txtProdCategory.Text.Trim.ToUpper
        Select Case TempEnterVaue
            ' Each literal is already uppercase, so ToUpper leaves it unchanged; matching depends
            ' on the input being trimmed and uppercased above.
            Case "GST APPLICABLE".ToUpper
            Case "NIL RATED".ToUpper
            Case "EXEMPTED".ToUpper
            Case "NON GST".ToUpper
            Case "ZERO RATED".ToUpper
            Case ""
            Case Else
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
        End Select
        TempEnterVaue = Nothing
    End Sub
    Private Sub TxtProdGetup_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdGetup.Enter
        On Error Resume Next
        ' Lime marks the focused field; the Leave handler resets it to white.
        Me.TxtProdGetup.BackColor = System.Drawing.Color.Lime
        Me.TxtProdGetup.SelectAll()
    End Sub
    Private Sub TxtProdGetup_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdGetup.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits down, giving Shift = 1, Control = 2
        ' and Alt = 4 (summed when held together), so Shift = 0 means no modifier.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
        ' And binds tighter than Or, so this matches plain F2, F2 with Control, F2 with Alt,
        ' Insert with no modifier, or Ctrl+D.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Shift = 0) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Shift = 0 Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            GetNMaster(System.Windows.Forms.Keys.F2, eventArgs, Me, Me.TxtProdGetup)
        End If
        ' Shift = 1 only when Shift alone is held, so Ctrl+Shift+F2 (3) does not reach this call.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1 Then
            SK_GetNarration_PMS("product", "getup", Me.TxtProdGetup, Len(Me.TxtProdGetup.SelectedText))
        End If

    End Sub
    Private Sub TxtProdGetup_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdGetup.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Lowercase a–z (97–122) becomes uppercase by subtracting 32; for example 'b' (98) becomes
        ' 'B' (66).
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32
        End If
        ' Enter is turned into a Tab, so focus moves to the next control in tab order.
        If KeyAscii = 13 Then SendKeys.Send("{tab}")
        ' Double quote (34), single quote (39), comma (44) and backtick (96) are replaced by 0 and
        ' then marked handled, so they never reach the text.
        If KeyAscii = 34 Or KeyAscii = 39 Or KeyAscii = 44 Or KeyAscii = 96 Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TxtProdGetup_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdGetup.Leave
        Me.TxtProdGetup.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtproducttype_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtproducttype.DoubleClick
        On Error Resume Next
        Dim Temp_Str As String = String.Empty
        Dim xNextControl As System.Windows.Forms.Control
        ' The selection list hands focus to ChkLoose when it is shown, otherwise to txtITC.
        If ChkLoose.Visible = True Then
            xNextControl = Me.ChkLoose
        Else
            xNextControl = Me.txtITC
        End If
        Temp_Str = "GOODS,SERVICE"
        ' The choices are passed as one comma-separated string, together with the list title and
        ' the next control.
        Sk_SelectionwindowTx(txtproducttype, Temp_Str, "LIST OF PRODUCT.TYPE", xNextControl)
        Temp_Str = Nothing
    End Sub
    Private Sub txtproducttype_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtproducttype.Enter
        On Error Resume Next

        Dim xNextControl As System.Windows.Forms.Control
        Dim Temp_Str As String = String.Empty

        ' An empty product type opens the list as soon as the field gains focus; a filled one is
        ' only selected for overtyping.
        If txtproducttype.Text.Trim = "" Then
            If ChkLoose.Visible = True Then
                xNextControl = Me.ChkLoose
            Else
                xNextControl = Me.txtITC
            End If
            Temp_Str = "GOODS,SERVICE"
            Sk_SelectionwindowTx(txtproducttype, Temp_Str, "LIST OF PRODUCT.TYPE", xNextControl)
        Else
        End If
        Me.txtproducttype.SelectAll()

    End Sub
    Private Sub txtproducttype_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtproducttype.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next

        If KeyAscii >= 97 And KeyAscii <= 122 Then
            ' With Option Strict Off, the uppercased one-character string converts back to a Char.
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If

        Dim xNextControl As System.Windows.Forms.Control
        Dim Temp_Str As String = String.Empty
        If KeyAscii = 13 Then

            If ChkLoose.Visible = True Then
                xNextControl = Me.ChkLoose
            Else
                xNextControl = Me.txtITC
            End If
            ' A blank or unlisted value reopens the list. A valid value skips the list and moves
            ' focus straight on; for example "service" trims and uppercases to "SERVICE" and goes
            ' to xNextControl.
            If txtproducttype.Text.Trim = "" OrElse Not dmIsProductTypeValueValid(txtproducttype.Text) Then
                Temp_Str = "GOODS,SERVICE"
                Sk_SelectionwindowTx(txtproducttype, Temp_Str, "LIST OF PRODUCT.TYPE", xNextControl)
            Else
                xNextControl.Focus()
            End If
        End If
        ' KeyAscii was read before uppercasing, so only a typed NUL character is marked handled
        ' here.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        Temp_Str = Nothing
    End Sub
    ''' <summary>
    ''' Only the two ITC values return True; unlike the Validating handlers, a blank returns False.
    ''' </summary>
    Private Function dmIsITCValueValid(ByVal value As String) As Boolean
        Dim TempEnterVaue As String = value.Trim.ToUpper
        Select Case TempEnterVaue
            Case "ITC ELIGIBLE".ToUpper
                Return True
            Case "ITC NOT ELIGIBLE".ToUpper
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Holds the same five categories as txtProdCategory_Validating, but a blank returns False
    ''' here.
    ''' </summary>
    Private Function dmIsProductCategoryValueValid(ByVal value As String) As Boolean

        Dim TempEnterVaue As String = value.Trim.ToUpper
        Select Case TempEnterVaue
            Case "GST APPLICABLE".ToUpper
                Return True
            Case "NIL RATED".ToUpper
                Return True
            Case "EXEMPTED".ToUpper
                Return True
            Case "NON GST".ToUpper
                Return True
            Case "ZERO RATED".ToUpper
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' The KeyPress handler uses this to decide between reopening the list and moving on; a blank
    ''' returns False.
    ''' </summary>
    Private Function dmIsProductTypeValueValid(ByVal value As String) As Boolean
        Dim TempEnterVaue As String = value.Trim.ToUpper
        Select Case TempEnterVaue
            Case "GOODS".ToUpper
                Return True
            Case "SERVICE".ToUpper
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Same rule as the category field: blank or GOODS/SERVICE pass, anything else cancels and
    ''' keeps focus.
    ''' </summary>
    Private Sub txtproducttype_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtproducttype.Validating
        On Error Resume Next
        Dim TempEnterVaue As String = String.Empty
        TempEnterVaue = txtproducttype.Text.Trim.ToUpper
        Select Case TempEnterVaue
            Case "GOODS".ToUpper
            Case "SERVICE".ToUpper
            Case ""
            Case Else
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
        End Select
        TempEnterVaue = Nothing
    End Sub
    Private Sub Txtstatus_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtstatus.DoubleClick
        ' These status handlers read and select element 0 whatever element raised the event. After
        ' a choice, focus is directed to txtsubgroup(0).
        Dim Index As Integer = Txtstatus.GetIndex(eventSender)
        Dim Temp_Str As String = String.Empty
        Temp_Str = "CONTINUE,DIS CONTINUE"
        Sk_SelectionwindowTx(Txtstatus(0), Temp_Str, "LIST OF STATUS", txtsubgroup(0))
        Index = Nothing
        Temp_Str = Nothing
    End Sub
    Private Sub Txtstatus_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtstatus.Enter
        Dim Index As Integer = Txtstatus.GetIndex(eventSender)
        Txtstatus(0).SelectAll()
    End Sub
    Private Sub Txtstatus_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtstatus.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = Txtstatus.GetIndex(eventSender)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        Dim Temp_Str As String = String.Empty
        ' Enter on a blank status opens the list; on a filled one the event is passed to KeyF
        ' instead.
        If KeyAscii = 13 Then
            If Txtstatus(0).Text.Trim = "" Then
                Temp_Str = "CONTINUE,DIS CONTINUE"
                Sk_SelectionwindowTx(Txtstatus(0), Temp_Str, "LIST OF STATUS", txtsubgroup(0))
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        Index = Nothing
        Temp_Str = Nothing
    End Sub
    Private Sub Txtstatus_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Txtstatus.MouseMove
        Dim Index As Short = Txtstatus.GetIndex(eventSender)
        Dim ToolString As String = String.Empty
        On Error Resume Next
        ToolString = "Press Enter Or Click Open List For Selection."
        ' The tooltip is set on the element that raised the event, using Index.
        ToolTip1.SetToolTip(Me.Txtstatus(Index), ToolString)
        Index = Nothing
        ToolString = Nothing
    End Sub
    Private Sub Txtstatus_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Txtstatus.Validating
        Dim Index As Short = Txtstatus.GetIndex(eventSender)
        On Error Resume Next
        Dim TempEnterVaue As String = String.Empty
        ' Blank, CONTINUE or DIS CONTINUE pass; any other text shows the message and cancels, so
        ' focus stays.
        TempEnterVaue = Txtstatus(0).Text.Trim.ToUpper
        Select Case TempEnterVaue
            Case "CONTINUE".ToUpper
            Case "DIS CONTINUE".ToUpper
            Case ""
            Case Else
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
        End Select
        Index = Nothing
        TempEnterVaue = Nothing
    End Sub
    Private Sub txtsubgroup_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtsubgroup.DoubleClick
        Dim Index As Short = txtsubgroup.GetIndex(eventSender)
        On Error Resume Next
        Dim Temp_Str As String = String.Empty

        ' Only elements 0 and 2 respond; other indexes fall through and do nothing.
        If Index = 0 Then
            ' Index 0 lists ProdLevel4 names with their numbers, sorted by name.
            Temp_Str = "select Sname,Sno  from ProdLevel4 Order by Sname"
            Sk_Selectionwindow(txtsubgroup(0), Temp_Str, "Lebel4 Name", pms.G_Con, Check1)
            ' After the list closes, element 0 is checked again with SK_Strvalidate, passing
            ' element 1 together with the Sno and Sname columns.
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtsubgroup(0), txtsubgroup(1), "Sno", "Sname", "ProdLevel4", pms.G_Con, "")
        ElseIf Index = 2 Then
            ' Index 2 lists each sale plan name once, sorted by name, with TextPPlan passed as the
            ' last argument.
            Temp_Str = "Select Distinct name As SPlan From saleplan Order by name"
            Sk_Selectionwindow(txtsubgroup(2), Temp_Str, "SALE PLAN", pms.G_Con, TextPPlan)
        End If
        Index = Nothing
        Temp_Str = Nothing
    End Sub
    Private Sub txtsubgroup_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtsubgroup.Enter
        Dim Index As Short = txtsubgroup.GetIndex(eventSender)
        On Error Resume Next
        ' Only elements 0 and 2 are highlighted; the Leave handler sets the same two elements back
        ' to a fixed OLE colour.
        If Index = 0 Then
            txtsubgroup(0).SelectAll()
            txtsubgroup(0).BackColor = System.Drawing.Color.Lime
        ElseIf Index = 2 Then
            txtsubgroup(2).SelectAll()
            txtsubgroup(2).BackColor = System.Drawing.Color.Lime
        End If
        Index = Nothing
    End Sub
    Private Sub txtsubgroup_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtsubgroup.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = txtsubgroup.GetIndex(eventSender)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If

        Dim Temp_Str As String = String.Empty
        ' Element 0: Enter with a blank value, or one that fails SK_Strvalidate, runs the
        ' ProdLevel4 check again; otherwise the key goes to KeyF.
        If Index = 0 Then
            Temp_Str = ""
            If KeyAscii = 13 Then
                If txtsubgroup(0).Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtsubgroup(0), txtsubgroup(1), "Sno", "Sname", "txtsubgroup", pms.G_Con, "") Then
                    Temp_Str = "select Sname,Sno  from ProdLevel4 Order by Sname"
                    Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtsubgroup(0), txtsubgroup(1), "Sno", "Sname", "ProdLevel4", pms.G_Con, "")
                Else
                    KeyF(eventArgs)
                End If
            End If
        ElseIf Index = 2 Then
            Temp_Str = ""

            If KeyAscii = 13 Then
                ' Element 2: the text of the active control is checked against the name column of
                ' saleplan; if no match is found, the sale plan list opens, and otherwise the key
                ' goes to KeyF.
                If Not Sk_Mod_Req_Globalfunction.SK_StrvalidateSingle(Me.ActiveControl, "name", "saleplan", pms.G_Con) Then
                    Temp_Str = "Select Distinct name As SPlan From saleplan Order by name"
                    Sk_Selectionwindow(txtsubgroup(2), Temp_Str, "SALE PLAN", pms.G_Con, TextPPlan)
                Else
                    KeyF(eventArgs)
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        Index = Nothing
        Temp_Str = Nothing
    End Sub
    Private Sub txtsubgroup_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtsubgroup.Leave
        Dim Index As Short = txtsubgroup.GetIndex(eventSender)
        On Error Resume Next
        If Index = 0 Then
            txtsubgroup(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        ElseIf Index = 2 Then
            txtsubgroup(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        End If
        Index = Nothing
    End Sub
    Private Sub txtsubgroup_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtsubgroup.MouseMove
        Dim Index As Short = txtsubgroup.GetIndex(eventSender)
        Dim ToolString As String = String.Empty
        On Error Resume Next
        ToolString = "Type Character Than Sale Plan List Is Open."
        ToolTip1.SetToolTip(Me.txtsubgroup(Index), ToolString)
        Index = Nothing
        ToolString = Nothing
    End Sub
    Private Sub txtsubgroup_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtsubgroup.Validating
        Dim Index As Short = txtsubgroup.GetIndex(eventSender)
        On Error Resume Next
        If Index = 0 Then
            ' Element 0 keeps focus while SK_Strvalidate returns False.
            If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtsubgroup(0), txtsubgroup(1), "Sno", "Sname", "ProdLevel4", pms.G_Con, "") Then
                eventArgs.Cancel = True
            End If
            ' Clearing the name also clears element 1, so element 1 is not left holding a value
            ' once element 0 is blank.
            If txtsubgroup(0).Text.Trim = "" Then txtsubgroup(1).Text = ""
        ElseIf Index = 2 Then
        End If
        Index = Nothing
    End Sub
    ''' <summary>
    ''' Attached to the editing TextBox of dg. Any character outside "0123456789" is marked handled,
    ''' so only digits reach the cell; for example "5" is kept and "." is dropped.
    ''' </summary>
    Private Sub txtGridEdit(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        On Error Resume Next
        Dim obj As New TextBox
        If TypeOf sender Is TextBox Then
            Dim ValidList As String = ""
            ValidList = "0123456789"
            If ValidList.Contains(e.KeyChar) = False Then
                e.Handled = True
            End If
            obj = CType(sender, TextBox)
            If IsNumeric(obj.Text) Then
            Else
            End If
        End If
        tt = 0
    End Sub

    Private Sub dg_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dg.EditingControlShowing
        On Error Resume Next
        If TypeOf e.Control Is TextBox Then
            Dim obj As New TextBox
            obj = CType(e.Control, TextBox)
            ' DataGridView reuses one editing TextBox across cells. Removing the handler first
            ' keeps exactly one subscription; without this step each edit would add another copy.
            RemoveHandler obj.KeyPress, AddressOf txtGridEdit
            AddHandler obj.KeyPress, AddressOf txtGridEdit
        End If
    End Sub
    ''' <summary>
    ''' Compares the typed number with the column 0 and column 1 values of every other row; on the
    ''' first row that meets the test, the current cell moves to column 0 of the current row.
    ''' </summary>
    Private Sub txtDGLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        If TypeOf sender Is TextBox Then
            Dim obj As New TextBox
            obj = CType(sender, TextBox)
            Dim tmpVal As Double = Val(obj.Text)
            For i As Integer = 0 To dg.Rows.Count - 1
                ' The row being edited is skipped, so it is never compared with its own bounds.
                If i <> dg.CurrentRow.Index Then
                    Dim FrRng As Double = 0
                    Dim ToRng As Double = 0
                    FrRng = Val(dg.Rows(i).Cells(0).Value)
                    ToRng = Val(dg.Rows(i).Cells(1).Value)
                    ' Because the test uses Or, it holds when tmpVal is at least that row's column
                    ' 0 value or at most its column 1 value.
                    If tmpVal >= FrRng Or tmpVal <= ToRng Then
                        dg.CurrentCell = dg(0, dg.CurrentRow.Index)
                        Exit For
                    End If
                    FrRng = 0
                    ToRng = 0
                End If
            Next
            tmpVal = 0
        End If
    End Sub

    ''' <summary>
    ''' After an edit, the new bound in the edited column is checked against every other row's
    ''' range, and on the first clash that cell is cleared and made current again. Val turns blanks
    ''' into 0, and the result is stored in Integer variables.
    ''' </summary>
    Private Sub dg_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellEndEdit
        On Error Resume Next
        Dim TmpRow As Integer = 0
        Dim tmpCol As Integer = 0

        Dim FrRngCurrent As Integer = 0
        Dim ToRngCurrent As Integer = 0

        Dim FrRng As Integer = 0
        Dim ToRng As Integer = 0

        TmpRow = e.RowIndex
        tmpCol = e.ColumnIndex
        FrRngCurrent = Val(dg.Item(0, TmpRow).Value)
        ToRngCurrent = Val(dg.Item(1, TmpRow).Value)

        For i As Integer = 0 To dg.Rows.Count - 1
            FrRng = 0
            ToRng = 0
            ' Both bounds of row i are read on each pass, even though only the edited column's
            ' value is tested.
            FrRng = Val(dg.Item(0, i).Value)
            ToRng = Val(dg.Item(1, i).Value)
            If i <> TmpRow Then
                If tmpCol = 0 Then
                    ' Example: row 0 holds 1–10; entering 5 in column 0 of row 1 gives 5 >= 1 and
                    ' 5 <= 10, so the message names row 0 and the cell is cleared.
                    If FrRngCurrent >= FrRng And FrRngCurrent <= ToRng Then
                        ' The row number shown is the zero-based index i.
                        MessageBox.Show("Sorry, This value is already used in Row No:" & i)
                        dg.Item(0, TmpRow).Value = ""
                        dg.CurrentCell = dg(0, TmpRow)
                        Exit For
                    ElseIf FrRngCurrent = FrRng Then
                        MessageBox.Show("Sorry, This value is already used in Row No:" & i)
                        dg.Item(0, TmpRow).Value = ""
                        dg.CurrentCell = dg(0, TmpRow)
                        Exit For
                    End If
                End If
                If tmpCol = 1 Then
                    ' Same rule for column 1: the new end may not fall inside another row's range
                    ' or equal its end.
                    If ToRngCurrent >= FrRng And ToRngCurrent <= ToRng Then
                        MessageBox.Show("Sorry, This value is already used in Row No:" & i)
                        dg.Item(1, TmpRow).Value = ""
                        dg.CurrentCell = dg(1, TmpRow)
                        Exit For
                    ElseIf ToRngCurrent = ToRng Then
                        MessageBox.Show("Sorry, This value is already used in Row No:" & i)
                        dg.Item(1, TmpRow).Value = ""
                        dg.CurrentCell = dg(1, TmpRow)
                        Exit For
                    End If
                End If
            End If
        Next

        TmpRow = Nothing
        tmpCol = Nothing

        FrRngCurrent = Nothing
        ToRngCurrent = Nothing

        FrRng = Nothing
        ToRng = Nothing
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Escape (27) first checks whether the number in Text7 can be used in the pno1 column of
        ' product. On False, the message shows P_Cl and the key is consumed without saving.
        If KeyCode = 27 Then
            ' The same window-handle string is passed here and to SK_SavemultiIntSno.
            If Sk_MultiIntNoCreatable(Text7, "pno1", "", "product", pms.G_Con, P_Cl, , Me.Handle.ToInt32.ToString) = False Then
                MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & P_Cl & " ???", vbInformation)
                eventArgs.Handled = True
                Exit Sub
            End If
            ' Only after a successful save does the form optionally reload: if CheckBox1 is
            ' ticked, Module20 clears and re-reads the record, and the box is then unticked.
            If SK_SavemultiIntSno(Text7, "pno1", "product", pms.G_Con, Me.Handle.ToInt32.ToString) = True Then
                If CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Module20.ProductClear(Me)
                    Module20.ProductRecordRead(Me)
                    CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                ' Focus moves to Text12 whenever the save returns True, whether or not a reload
                ' took place.
                Text12.Focus()
            End If
        End If
    End Sub
    Private Sub Text7_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Together with L0 and Resume Next, this lets a failing statement be skipped so the
        ' handler continues.
        On Error GoTo L0
        ' This call runs on every key release, with the key code, Text7, the pno1 column, the
        ' product table and the Text60 and Txtpno1 values.
        pmsessgballProduct.SK_PrevMultiStrSnoDAOAll(Me, KeyCode, Text7, "", "pno1", "", "product", pms.Db, Text60.Text, "Edate", 0, 0, 0, Txtpno1.Text, 0, "", Me.Handle.ToInt32.ToString, False)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then

            Dim mSQLSTR As String = String.Empty
            Dim mEmploy As String = String.Empty
            Dim mCaption As String = String.Empty
            Dim WidthList As String = String.Empty
            Dim AlignList As String = String.Empty

            ' Each list has 12 comma-separated entries, one for each of the 12 selected columns in
            ' order; COMPOSITION and PROD.PRINTNAME get a width of 1.
            mCaption = "NO,PRODUCT NAME ,PNO,PACKING,COMPANY,GROUP,P.TAX,S.TAX,CASES,COMPOSITION,PROD.PRINTNAME,MFG"
            WidthList = "1000,3500,1000,1000,3000,1500,1500,1500,1000,1,1,2000"
            AlignList = "1,1,1,7,1,1,1,1,1,1,1,1"


            ' Str turns the pack numbers into text, and the trims strip its padding; for example
            ' Pack1 = 10 and Pack2 = 15 give "10 X 15".
            mEmploy = "LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING"

            ' The comboascdsc flag only decides whether pno1 is sorted ascending or descending;
            ' the two queries are otherwise identical. The left join keeps products with no
            ' matching party code, leaving companyname null.
            If pms.Mytable328.Fields("comboascdsc").Value = True Then
                mSQLSTR = "SELECT a.Pno1,a.pname,a.Pno," & mEmploy & ",b.pname as companyname,a.groupname,a.purchasetax as Ptax,a.saletax as Stax,a.noofcase,'' AS COMPOSISTION,a.productprintname,a.mfg FROM product as a left join party as b on a.company =b.pcode order by a.pno1 ASC"
            Else
                mSQLSTR = "SELECT a.Pno1,a.pname,a.Pno," & mEmploy & ",b.pname as companyname,a.groupname,a.purchasetax as Ptax,a.saletax as Stax,a.noofcase,'' AS COMPOSISTION,a.productprintname,a.mfg FROM product as a left join party as b on a.company =b.pcode order by a.pno1 Desc"
            End If

            ' Text7 and txtCode are passed to the list together with the caption, width and
            ' alignment strings.
            Sk_MultiColSelectionWindow(Text7, mSQLSTR, pms.G_Con, txtCode, mCaption, WidthList, AlignList, , , , "LIST OF PRODUCT", 1, 1)

            mSQLSTR = Nothing
            mEmploy = Nothing
            mCaption = Nothing
            WidthList = Nothing
            AlignList = Nothing
        End If

        Exit Sub
L0:
        ' Resume Next goes back to the statement after the one that failed.
        Resume Next
    End Sub
End Class
