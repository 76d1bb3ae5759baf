''' <summary>
''' JobStatusMaster lists picked in the party master: type 1 rank, 2 organisation, 3 service /
''' retired status. Each type is edited on its own.
''' </summary>
Partial Class FrmRankOrganisationServiceRetired
    Private dtStatus As DataTable

    Private Sub FrmRankOrganisationServiceRetired_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbType.Items.AddRange(New Object() {"Rank", "Organisation", "Service / Retired"})
        cmbType.SelectedIndex = 0
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbType.SelectedIndexChanged
        dtStatus = pmsLoadGridMaster(dgMaster, "Select Name, SerialNo, JobStatusTypeNo From JobStatusMaster Where JobStatusTypeNo = ? Order By Name", "Name,Serial No", cmbType.SelectedIndex + 1)
        dtStatus.Columns("JobStatusTypeNo").DefaultValue = cmbType.SelectedIndex + 1
        dgMaster.Columns("JobStatusTypeNo").Visible = False
        dgMaster.Columns(0).Width = 220
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        dgMaster.EndEdit()
        pmsSaveGridMaster(dtStatus, "JobStatusMaster", "", "JobStatusTypeNo = ?", New Object() {cmbType.SelectedIndex + 1})
        MsgBox(cmbType.Text & " List Saved.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
