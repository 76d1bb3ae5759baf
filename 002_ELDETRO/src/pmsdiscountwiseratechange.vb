Imports System.Data.OleDb

''' <summary>
''' Takes each batch's discount into its sale rate, so the sale entry bills the net rate with no
''' discount.
''' </summary>
Partial Class pmsdiscountwiseratechange
    Private Sub cmdChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdChange.Click
        If MsgBox("Change Sale Rate Of All Batches Having Discount ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        Dim n As Integer
        Using Cn As New OleDbConnection(ADOStrcnn)
            Cn.Open()
            n = New OleDbCommand("Update stock Set salerate = Round(salerate * (100 - discount) / 100, 2), discount = 0 Where discount > 0", Cn).ExecuteNonQuery()
        End Using
        MsgBox(n & " Batch(es) Changed.", MsgBoxStyle.Information, Me.Text)
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
