''' <summary>
''' Transport names (with transporter id and GSTIN) that the party master and the sale document
''' info offer. Opened from such a field (modal), a double click or Enter hands the name back
''' through txtsachsnValue.
''' </summary>
Partial Class Sk_FrmTransPortMaster
    Private dtTrans As DataTable

    Private Sub Sk_FrmTransPortMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtsachsnValue = ""
        dtTrans = pmsLoadGridMaster(dgMaster, "Select TransPortName, transId, TransGstin From TransportMaster Order By TransPortName", "Transport Name,Transporter Id,GSTIN")
        dgMaster.Columns(0).Width = 250
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        dgMaster.EndEdit()
        pmsSaveGridMaster(dtTrans, "TransportMaster")
        MsgBox("Transport Master Saved.", MsgBoxStyle.Information, "Transport Master")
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
