' Event handlers for part of a shortage entry form: three date boxes (Text6, Text66, Text666), two
' numeric boxes (Text8, Text9) and a product box (TextPrd) that looks up its product and opens
' product and batch browsing. Product selection flows through Text70: its text is copied into
' TextPrd.AccessibleDescription, and TextPrd_TextChanged reads that number to fill the company
' label, unit and pack labels. Check3 is shared state: once a Ctrl+D transfer load in Text666
' succeeds it is checked, and from then on the Text66 and Text666 period boxes open read-only.
' Every handler uses On Error Resume Next, so a failing call is skipped and the handler continues.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports DateFormatDll


Partial Friend Class Form3105
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The typed text is first normalised by Sk_MaskDateConversion. Text that is still not a date
    ''' is accepted only when IsMaskDateBlank reports an empty mask, so the date may be left empty.
    ''' A real date gets pms.DateCheck's result as the cancel flag and is rewritten by
    ''' pms.DateFormat.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        Text6.Text = PmsUtl.Sk_MaskDateConversion(Text6.Text)
        If Not IsDate(Text6.Text) Then
            If IsMaskDateBlank(Text6) = False Then
                cancel = True
                Text6.Focus()
            End If
        Else
            cancel = pms.DateCheck(Text6)
            Text6.Text = pms.DateFormat(Text6)
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text66_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Enter
        On Error Resume Next
        Text66.SelectAll()
        ' A checked Check3 means transfer lines were already loaded for this period, so the start
        ' date is locked rather than editable.
        If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
            Text66.ReadOnly = True
        Else
            Text66.ReadOnly = False
        End If
        Text66.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text66_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text66.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text66_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Leave
        Text66.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Same rules as Text6_Validating. This box is the start date that Text666_KeyDown passes to
    ''' the transfer loaders through CDate.
    ''' </summary>
    Private Sub Text66_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text66.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel


        Text66.Text = PmsUtl.Sk_MaskDateConversion(Text66.Text)
        If Not IsDate(Text66.Text) Then
            If IsMaskDateBlank(Text66) = False Then
                cancel = True
                Text66.Focus()
            End If
        Else
            cancel = pms.DateCheck(Text66)
            Text66.Text = pms.DateFormat(Text66)
        End If

        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text666_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text666.Enter
        On Error Resume Next
        Text666.SelectAll()
        If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
            Text666.ReadOnly = True
        Else
            Text666.ReadOnly = False
        End If
        Text666.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Ctrl+D loads transfer lines for the period from Text66 to Text666, but only while List1 is
    ''' still empty, so existing lines are never added to twice.
    ''' </summary>
    Private Sub Text666_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text666.KeyDown
        On Error Resume Next
        Dim L_Ret As Integer

        Call KeyB(eventArgs)
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            If List1.Items.Count = 0 Then
                Dim vAns As Microsoft.VisualBasic.MsgBoxStyle
                vAns = MsgBox("Both TransferIn & TransferOut ", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                ' The summed styles are 1 + 2 + 4 = 7, which is the value MsgBox returns for No.
                ' So No loads through Sk_TrOutProductInfo, and Yes, the answer to "Both TransferIn
                ' & TransferOut", takes the Else branch through Sk_TrOutInProductInfo with
                ' Combo3's text.
                If vAns = MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.YesNo Then
                    L_Ret = PmsUtl.Sk_TrOutProductInfo(CDate(Text66.Text), CDate(Text666.Text), Text12, List1, List3, List17, List5, List7, List4, List6, List8, List21, List2, List12)
                    ' A positive return is written to Text20 and Check3 is checked, which locks
                    ' both period dates the next time they are entered. The both-directions branch
                    ' also checks Check4. Zero or a negative value leaves the form unchanged.
                    If L_Ret > 0 Then
                        Text20.Text = L_Ret
                        Check3.CheckState = System.Windows.Forms.CheckState.Checked
                    End If

                Else
                    Dim l_desc As String = ""
                    L_Ret = Sk_TrOutInProductInfo(CDate(Text66.Text), CDate(Text666.Text), Combo3.Text, Text12, List1, List3, List17, List5, List7, List4, List6, List8, List21, List2, List12, l_desc)
                    If L_Ret > 0 Then
                        Text20.Text = L_Ret
                        Check4.CheckState = System.Windows.Forms.CheckState.Checked
                        Check3.CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                End If
            End If
        End If

    End Sub
    Private Sub Text666_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text666.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        ' Enter (code 13) moves straight on to the product box.
        If KeyAscii = 13 Then
            TextPrd.Focus()
        End If

    End Sub
    Private Sub Text666_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text666.Leave
        On Error Resume Next
        Text666.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Same masked-date rules as Text6_Validating, applied to the end date of the transfer period.
    ''' </summary>
    Private Sub Text666_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text666.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel


        Text666.Text = PmsUtl.Sk_MaskDateConversion(Text666.Text)
        If Not IsDate(Text666.Text) Then
            If IsMaskDateBlank(Text666) = False Then
                cancel = True
                Text666.Focus()
            End If
        Else
            cancel = pms.DateCheck(Text666)
            Text666.Text = pms.DateFormat(Text666)
        End If

        eventArgs.Cancel = cancel

    End Sub
    Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
        On Error Resume Next

        ' The product number is stored on TextPrd so that TextPrd_TextChanged can look it up. Val
        ' of an empty Text70 makes that lookup use 0.
        TextPrd.AccessibleDescription = Text70.Text

    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next

        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' KeyF runs first. KeyValidate then maps the character code, and whatever code it returns
    ''' replaces the typed character.
    ''' </summary>
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short

        Call KeyF(eventArgs)
        KeyAscii = Asc(eventArgs.KeyChar)
        KeyAscii = KeyValidate(KeyAscii)

        eventArgs.KeyChar = ChrW(KeyAscii)
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next


        ' Totals are recomputed each time the cursor leaves the quantity box, even if validation
        ' has just rejected its text.
        Call ShortageCalTotal(Me)
        Text8.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel


        ' An empty or blank value is allowed. Non-numeric text and negative numbers keep the
        ' focus, and a valid number is reformatted by pms.DecimalUpto24.
        If Not IsNumeric(Text8.Text) Then
            If Text8.Text.Trim.Length > 0 Then
                cancel = True
            End If
        Else
            If Val(Text8.Text) < 0 Then
                cancel = True
            Else
                Text8.Text = pms.DecimalUpto24(Text8)
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next

        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short

        Call KeyF(eventArgs)
        KeyAscii = Asc(eventArgs.KeyChar)
        KeyAscii = KeyValidate(KeyAscii)

        eventArgs.KeyChar = ChrW(KeyAscii)
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next

        Text9.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel


        ' Unlike Text8, only non-numeric, non-blank text is rejected here. Negative numbers pass
        ' and the text is not reformatted.
        If Not IsNumeric(Text9.Text) Then
            If Text9.Text.Trim.Length > 0 Then
                cancel = True
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' The product number comes from AccessibleDescription, which Text70_TextChanged sets, not from
    ''' the text typed in this box. Mytable8 is sought on that number, and its company field is then
    ''' sought in Mytable3 under the "party1" index to put pname into Label59.
    ''' </summary>
    Private Sub TextPrd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next
        Dim Conn As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(pms.ADOStrcnn)
        Conn.Open()
        Dim dt As New DataTable
        Dim c_rows As Integer = 0
        Dim msda As New OleDb.OleDbDataAdapter
        Dim L_Sql As String = String.Empty

        pms.Mytable3.Index = "party1"

        pms.Mytable8.Seek("=", CInt(Val(TextPrd.AccessibleDescription)))
        If Not pms.Mytable8.NoMatch Then
            pms.Mytable3.Seek("=", pms.Mytable8.Fields("company").Value)
            If Not pms.Mytable3.NoMatch Then
                Label59.Text = pms.Mytable3.Fields("pname").Value
            End If
        End If
        ' The product row supplies the unit and the pack. For pack1 10 and pack2 12, lblPack shows
        ' "10 X 12". LTrim and RTrim strip the leading space that Str puts before positive
        ' numbers. With no matching row, both labels keep their previous values.
        L_Sql = "select * from product where pno1=" & CInt(Val(TextPrd.AccessibleDescription))
        msda.SelectCommand = New OleDb.OleDbCommand(L_Sql, Conn)
        msda.Fill(dt)
        c_rows = dt.Rows.Count
        If c_rows > 0 Then
            lblUnitNo.Text = dt.Rows(0)("unit")
            lblPack.Text = LTrim(RTrim(Str(dt.Rows(0)("pack1").ToString))) + " X " + LTrim(RTrim(Str(dt.Rows(0)("pack2").ToString)))
        End If
        msda.Dispose()
        Conn.Close()


    End Sub
    Private Sub TextPrd_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        Dim L_Ret As Integer
        ' Batch browsing runs only when the product browse returns 0. The Enter-key path in
        ' TextPrd_KeyPress does not check this result.
        L_Ret = asBrowsProduct("SHORTAGE", P_ProdForm, TextPrd, Text70, Text13, Text13, P_PrdCount, 1, True, "", "SHORTAGE", "", 0, P_ProdFormNet, "")
        If L_Ret = 0 Then
            Call asBatchBrowsing(Me, "SHORTAGE", Val(Text70.Text), TextPrd, Trim(Combo3.Text), Text13, Text23, Text43, Nothing, Nothing, Nothing, TextPrd, Label59.Text)
        End If

    End Sub

    Private Sub TextPrd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter
        On Error Resume Next


        Dim L_Ret As Integer
        Dim str As String

        TextPrd.SelectAll()
        ' Entering the product box starts a new line, so the batch, related boxes and quantity are
        ' cleared first.
        Text13.Text = ""
        Text21.Text = ""
        Text43.Text = ""
        Text23.Text = ""
        Text8.Text = ""
        ' Check8 works as a one-shot flag: only an Enter while it is unchecked opens the browse
        ' automatically. It is checked here so later Enters only clear the boxes, and Check9 is
        ' checked as well.
        If Check8.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check8.CheckState = System.Windows.Forms.CheckState.Checked
            If str <> "" Then
                TextPrd.Text = str
            End If
            str = ""
            ' The product and batch lists (the double click's browse) open once this Enter is over: under Mono a click
            ' runs Enter from inside the box's mouse-down and selects the box again afterwards, which took the cursor
            ' back from the quantity the batch list had moved it to and ran this Enter again, emptying the line.
            BeginInvoke(New EventHandler(AddressOf TextPrd_DoubleClick), TextPrd, System.EventArgs.Empty)

            Check9.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        TextPrd.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next

        ' Ctrl+A or F9 jumps to the entered lines and selects the first one. When List1 is empty,
        ' SetSelected(0) raises an error, which is skipped, so only the focus moves.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And eventArgs.Control) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            List1.Focus()
            List1.SetSelected(0, True)
        End If
        Keyb(eventArgs)

    End Sub

    Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim L_Ret As Object
        Dim l_NoBrws As Integer
        Dim l_desc As String

        ' Enter on an empty box opens the product browse first and then the batch browse. With
        ' text already typed, it looks the product up by that text and goes straight to batch
        ' browsing. Both paths pass the "SHORTAGE" description.
        If KeyAscii = 13 Then
            If TextPrd.Text.Trim = "" Then
                l_NoBrws = 1
                l_NoBrws = pms.Mytable328.Fields("prodselection").Value
                L_Ret = asBrowsProduct("SHORTAGE", P_ProdForm, TextPrd, Text70, Text13, Text13, P_PrdCount, 1, True, "", "SHORTAGE", "", 0, P_ProdFormNet, "")
                L_Ret = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                l_desc = "SHORTAGE"
                Call asBatchBrowsing(Me, l_desc, Val(Text70.Text), TextPrd, Trim(Combo3.Text), Text13, Text23, Text43, Nothing, Nothing, Nothing, TextPrd, Label59.Text)

            Else
                l_desc = "SHORTAGE"
                L_Ret = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                Call asBatchBrowsing(Me, l_desc, CInt(Val(Text70.Text)), TextPrd, Trim(Combo3.Text), Text13, Text23, Text43, Nothing, Nothing, Nothing, TextPrd, Label59.Text)


            End If
        ElseIf KeyAscii = 27 Then
            If DrpCm = True Then
                DrpCm = False
            Else
                If List1.Items.Count > 0 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If

        End If

    End Sub
End Class
