Option Strict Off
Option Explicit On

' Date range of the financial year: OK puts it in pms.cdt1 / pms.cdt2. Cancel leaves them as
' the caller set them (outside the year), which the callers read as cancelled.
Partial Class Dialog

    Private Sub Dialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        MaskEdBox1.Text = Format(CDate(pms.Mytable1000.Fields("yearfrom").Value), "dd/MM/yyyy")
        MaskEdBox2.Text = Format(CDate(pms.Mytable1000.Fields("yearto").Value), "dd/MM/yyyy")
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If Not IsDate(MaskEdBox1.Text) Then MsgBox("Please enter proper date.") : MaskEdBox1.Focus() : Exit Sub
        If Not IsDate(MaskEdBox2.Text) Then MsgBox("Please enter proper date.") : MaskEdBox2.Focus() : Exit Sub
        pms.cdt1 = CDate(MaskEdBox1.Text)
        pms.cdt2 = CDate(MaskEdBox2.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
