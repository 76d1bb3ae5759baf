Option Strict Off
Option Explicit On
Partial Class Sk_FrmParaNew
    ' Help line for the parameter2 row under the cursor: its field name and the use kept in FiledUsedName.
    Private Sub Rk_ShowDescFieldName()
        On Error Resume Next
        If Rk_FlexGrid1.Row < 1 Then Label5.Text = "" : Exit Sub
        Label5.Text = Rk_FlexGrid1.get_TextMatrix(Rk_FlexGrid1.Row, 0).Trim.ToUpper & ":->" & vbCr & Rk_FlexGrid1.get_TextMatrix(Rk_FlexGrid1.Row, 3).Trim
    End Sub
End Class
