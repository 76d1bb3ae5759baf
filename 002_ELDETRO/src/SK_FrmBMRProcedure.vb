Option Strict Off
Option Explicit On
Partial Class SK_FrmBMRProcedure
    ' Master of the manufacturing procedures kept in BMRProcedure (Sno, Sname) of the manufacturing file.
    Private Sub SK_FrmBMRProcedure_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim Conn_SK As New ADODB.Connection
        Conn_SK.Open(PmsConMfg)
        Text1.Text = SK_NewMultiIntSNo("Sno", "BMRProcedure", Conn_SK, Nothing, "")
        Conn_SK.Close()
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown
        If e.KeyCode = Keys.Enter Then
            GetBMRProcedureno(Me)
            Text2.Focus()
        End If
    End Sub

    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text2.KeyDown
        If e.KeyCode = Keys.Enter Then Command2.Focus()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        AcceptBMRProcedureno(Me)
        Text2.Text = ""
    End Sub

    Private Sub Command3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command3.Click
        DeleteBMRProcedureno(Me)
        GetBMRProcedureno(Me)
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        ShowBMRProcedurenogrid(Me)
    End Sub

    ' Double click on the list loads that procedure for editing.
    Private Sub MSHFlexGrid3_DblClick(ByVal sender As Object, ByVal e As EventArgs) Handles MSHFlexGrid3.DblClick
        If MSHFlexGrid3.Row < 1 Then Exit Sub
        Text1.Text = MSHFlexGrid3.get_TextMatrix(MSHFlexGrid3.Row, 0)
        Frame10.Visible = False
        GetBMRProcedureno(Me)
        Text2.Focus()
    End Sub

    Private Sub Command5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command5.Click
        Me.Close()
    End Sub
End Class
