' Partial code for Form3103 covering keyboard forwarding, closing cleanup and product lookup. Key
' presses on its text boxes, combo box and command buttons all go to one shared Keyb routine.
' Closing the form calls JK_RejectAll on pmsessgballSurplus with the Text5 value and the form's
' window handle. Focusing Text23 loads a multi-unit panel, but only for sector 5. Changing TextPrd
' reads the product row and fills the unit and pack labels.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Xml.Schema
Imports System.ComponentModel
Imports ELDETRO.PrinterHelper
Imports DateFormatDll

Partial Friend Class Form3103
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The KeyDown handlers that follow all use this same pattern. KeyCode and Shift are computed,
    ''' but only the raw event args reach Keyb. Dividing KeyData by &amp;H10000 moves the modifier
    ''' bits down, so Shift+A (&amp;H10041) gives 1, Control gives 2 and Alt gives 4.
    ''' </summary>
    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' On Error Resume Next swallows any error raised inside Keyb, so a failing key routine
		' never stops typing.
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    ''' <summary>
    ''' The command buttons are wired to the same routine, so a key pressed while a button has focus
    ''' is handled the same as in a text box.
    ''' </summary>
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Command5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command5.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub
    Private Sub Form3103_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next

		' The "surplus" tag, the Text5 value and the window handle are passed as-is.
		pmsessgballSurplus.JK_RejectAll(Text5.Text, "surplus", Me.Handle.ToInt32, 1, Nothing)
        ' Clearing the shared reference lets later code see that this form is no longer open.
        pmsFrmOtherInfoSurplus = Nothing
    End Sub
    ''' <summary>
    ''' WinForms raises both Closing and FormClosing when the form closes, so the same JK_RejectAll
    ''' call is issued from each handler in turn.
    ''' </summary>
    Private Sub Form3103_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        pmsessgballSurplus.JK_RejectAll(Text5.Text, "surplus", Me.Handle.ToInt32, 1, Nothing)
    End Sub

    Private Sub Combo3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo3.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next

		Keyb(eventArgs) 'key down
	End Sub
   
    Private Sub Text23_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.GotFocus
        ' Only sector 5 gets the multi-unit panel; in other sectors focusing Text23 does nothing.
        If pms.sectorId = 5 Then
            Dim ObjMU As New pmsClsMultiUnit_UC
            ' Text51 is read through Val, so an empty or non-numeric value becomes 0. The three
            ' text boxes are passed by name as strings, alongside the "Q" tag.
            ObjMU.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, Me.lblUnitNo.Text, Me.TextPrd.AccessibleDescription, Me.Text13.Text, dtMUnitSurplus, False, Val(Text51.Text), Text19.Name, Text8.Name, Text23.Name, "Q", Nothing)
            Text23.BackColor = Color.White
        End If
    End Sub
    Private Sub TextPrd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next
        ' Emptying TextPrd clears the position box, but the lookup below still runs.
        If TextPrd.Text = "" Then
            txtproductpos.Text = ""
        End If
        Dim X1 As Integer
        Dim cn As OleDbConnection
        Dim dt As New DataTable
        Dim da As OleDbDataAdapter
        cn = New OleDbConnection(ADOStrcnn)
        cn.Open()
        Dim strselect As String = String.Empty
        X1 = 0
        da = New OleDbDataAdapter
        ' The product number comes from AccessibleDescription, not the visible text. Val turns
        ' empty into 0 and "12abc" into 12, and the number is concatenated unquoted.
        strselect = "select * from product where pno1=" & Val(TextPrd.AccessibleDescription)
        da.SelectCommand = New OleDbCommand(strselect, cn)
        da.Fill(dt)

        X1 = dt.Rows.Count
        ' With no matching row, both labels keep their previous values.
        If X1 > 0 Then
            lblUnitNo.Text = dt.Rows(0).Item("unit")
            ' Pack values of 6 and 250 give "6 X 250". The trims strip the leading space that Str
            ' adds to positive numbers.
            lblPack.Text = LTrim(RTrim(Str(dt.Rows(0).Item("pack1").ToString))) & " X " & LTrim(RTrim(Str(dt.Rows(0).Item("pack2").ToString)))
        End If
        da.Dispose()
        cn.Close()
    End Sub

End Class
