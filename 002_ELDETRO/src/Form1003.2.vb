' Part of a data-entry form that builds up a list of entries, each made of a group or product, two
' quantities, two dates, two free products and their quantities. Command1's click checks the
' inputs and appends one entry across a set of parallel list boxes. It then updates a running row
' count and quantity total and clears the inputs for the next entry. Combo3 accepts only one of
' six rate names. Command1 changes colour as focus enters and leaves it.
Option Strict Off
Option Explicit On

Imports DateFormatDll

Partial Friend Class Form1003
	Inherits System.Windows.Forms.Form

	Public WithEvents Delete As System.Windows.Forms.Button
	Public WithEvents txtcompanyno As System.Windows.Forms.TextBox
	Public WithEvents TextPrd As System.Windows.Forms.TextBox
	Public WithEvents textprdno As System.Windows.Forms.TextBox
	Public WithEvents TxtCompany As System.Windows.Forms.TextBox
	Public WithEvents Txtgroup As System.Windows.Forms.TextBox
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents ListBox1 As System.Windows.Forms.ListBox
	Public WithEvents Txtqty2 As System.Windows.Forms.TextBox
	Public WithEvents Product2Free As System.Windows.Forms.TextBox
	Public WithEvents txtqty1 As System.Windows.Forms.TextBox
	Public WithEvents Product1Free As System.Windows.Forms.TextBox
	Public WithEvents Lstqty2 As System.Windows.Forms.ListBox
	Public WithEvents Lstproduct2free As System.Windows.Forms.ListBox
	Public WithEvents Lstqty1 As System.Windows.Forms.ListBox
	Public WithEvents Lstproduct1free As System.Windows.Forms.ListBox
	Public WithEvents txtproduct2freeno As System.Windows.Forms.TextBox
	Public WithEvents txtproduct1freeno As System.Windows.Forms.TextBox
	Public WithEvents txttdate As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtfdate As System.Windows.Forms.MaskedTextBox

    Private Sub Combo1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        ' With On Error Resume Next, a runtime error in the handler skips to the next statement
        ' instead of raising.
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub Combo3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        Call DropCombo(Combo3)
        ' When the box is blank, its first item is selected. If the box has no items, the
        ' resulting error is ignored under On Error Resume Next.
        If Combo3.Text.Trim = "" Then Combo3.SelectedIndex = 0
        Combo3.SelectAll()
        Combo3.AllowDrop = True
    End Sub

    Private Sub Combo3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub Combo3_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        On Error Resume Next
        Dim strCombo3 As String = String.Empty
        ' Both sides are lower-cased, so the check ignores case and outer spaces. For example, "
        ' mrp" is accepted as MRP. A blank entry passes without a message.
        strCombo3 = Combo3.Text.Trim.ToLower
        If strCombo3 = "" Then Exit Sub
        If strCombo3 = "SaleRate".ToLower Then Exit Sub
        If strCombo3 = "TradeRate".ToLower Then Exit Sub
        If strCombo3 = "InstRate".ToLower Then Exit Sub
        If strCombo3 = "PurchaseRate".ToLower Then Exit Sub
        If strCombo3 = "NetRate".ToLower Then Exit Sub
        If strCombo3 = "MRP".ToLower Then Exit Sub
        ' Setting Cancel keeps focus in Combo3 until a listed rate name or a blank is entered.
        MsgBox("Invalid Entry") : eventArgs.Cancel = True
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If TextPrd.Text.Trim = "" And Txtgroup.Text.Trim = "" Then MsgBox("Please Enter Group/Product") : Txtgroup.Focus() : Exit Sub
        ' RkCheckDupgroup is checked before the quantity test, so a duplicate is reported even
        ' when the quantities are empty.
        If RkCheckDupgroup() = True Then MsgBox("Duplicate Group Name Not Allowed !!!", MsgBoxStyle.Information) : Txtgroup.Focus() : Exit Sub
        ' Text4 "0" with Text5 "" sums to 0, so the entry is rejected.
        If Val(Text4.Text) + Val(Text5.Text) <= 0 Then MsgBox("Please Enter The Quantity") : Text4.Focus() : Exit Sub
        ' Each click must add exactly one item to every parallel list, so index i means the same
        ' row in all of them. For that reason a blank item is added when there is no product
        ' number.
        If Val(textprdno.Text) > 0 Then List1.Items.Add(TextPrd.Text & "  " & textprdno.Text)
        If Val(textprdno.Text) <= 0 Then List1.Items.Add("")
        ListBox1.Items.Add(Txtgroup.Text.Trim)
        List2.Items.Add(Val(Text4.Text))
        If Text5.Text.Trim = "" Then List3.Items.Add("")
        If Text5.Text.Trim <> "" Then List3.Items.Add(Val(Text5.Text))
        List4.Items.Add(Text6.Text)
        List5.Items.Add(Text7.Text)
        List6.Items.Add(Text15.Text)
        ' A free-product number of "0" is blanked, so the entry reads as the name followed by two
        ' spaces.
        If txtproduct1freeno.Text.Trim = "0" Then txtproduct1freeno.Text = ""
        Lstproduct1free.Items.Add(Product1Free.Text & "  " & txtproduct1freeno.Text)
        Lstqty1.Items.Add(txtqty1.Text)
        If txtproduct2freeno.Text.Trim = "0" Then txtproduct2freeno.Text = ""
        Lstproduct2free.Items.Add(Product2Free.Text & "  " & txtproduct2freeno.Text)
        Lstqty2.Items.Add(Txtqty2.Text)
        ' Text8 counts entries and Text9 totals only Text4. For example, with Text9 at 10 and
        ' Text4 at 5, Text9 becomes 15.
        Text8.Text = Val(Text8.Text) + 1
        Text9.Text = Val(Text9.Text) + Val(Text4.Text)
        Product1Free.Text = ""
        txtproduct1freeno.Text = ""
        Product2Free.Text = ""
        txtproduct2freeno.Text = ""
        txtqty1.Text = ""
        Txtqty2.Text = ""
        Txtgroup.Text = ""
        TextPrd.Text = ""
        Text4.Text = "0"
        Text5.Text = "0"
        ' The mask is removed before the text is cleared and is then put back, so the date fields
        ' end up empty with the ##/##/#### format restored.
        Text6.Mask = "" : Text6.Text = "" : Text6.Mask = "##/##/####"
        Text7.Mask = "" : Text7.Text = "" : Text7.Mask = "##/##/####"
        TextPrd.Focus()
    End Sub

    Private Sub Command1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Red marks the button as focused, and the Leave handler turns it back to Lime.
        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command1_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseMove
        On Error Resume Next
    End Sub
End Class
