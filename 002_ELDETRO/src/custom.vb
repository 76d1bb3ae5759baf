Option Strict Off
Option Explicit On
''' <summary>
''' Asks the number, date and bill series of the documents a conversion makes (packing slip or
''' quotation to sale / transfer-out, challan to purchase). Label5 names the target. Ok keeps the
''' entries; Cancel or Escape blanks the date, which the callers read as "stop".
''' </summary>
Partial Class custom
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
		If Not IsDate(MaskEdBox1.Text) Then
			MsgBox("Please Enter A Valid Date.", MsgBoxStyle.Information)
			MaskEdBox1.Focus()
			Exit Sub
		End If
		Me.Hide()
	End Sub

	Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
		MaskEdBox1.Mask = ""
		MaskEdBox1.Text = ""
		MaskEdBox1.Mask = "##/##/####"
		Me.Hide()
	End Sub

	Private Sub custom_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
		If e.CloseReason = CloseReason.UserClosing AndAlso Me.Visible AndAlso Me.DialogResult <> DialogResult.OK Then
			MaskEdBox1.Mask = ""
			MaskEdBox1.Text = ""
			MaskEdBox1.Mask = "##/##/####"
		End If
	End Sub
End Class
