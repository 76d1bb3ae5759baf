''' <summary>
''' HSN/SAC numbers that the product master offers. Opened from a product field (modal), a
''' double click or Enter on a row hands that number back through txtsachsnValue.
''' </summary>
Partial Class Sk_FrmHsnSac
    Private dtHsn As DataTable

    Private Sub Sk_FrmHsnSac_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtsachsnValue = ""
        dtHsn = pmsLoadGridMaster(dgMaster, "Select HSNNo From HSNMaster Order By HSNNo", "HSN/SAC No")
        dgMaster.Columns(0).Width = 250
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        dgMaster.EndEdit()
        pmsSaveGridMaster(dtHsn, "HSNMaster")
        MsgBox("HSN/SAC Master Saved.", MsgBoxStyle.Information, "HSN/SAC Master")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub dgMaster_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgMaster.CellDoubleClick
        If e.RowIndex >= 0 Then PickRow(e.RowIndex)
    End Sub

    Private Sub dgMaster_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgMaster.KeyDown
        If e.KeyCode = Keys.Return AndAlso dgMaster.CurrentRow IsNot Nothing Then PickRow(dgMaster.CurrentRow.Index) : e.Handled = True
    End Sub

    Private Sub PickRow(ByVal r As Integer)
        If Not Me.Modal Then Exit Sub
        txtsachsnValue = dgMaster.Rows(r).Cells(0).Value & ""
        Me.Close()
    End Sub
End Class
