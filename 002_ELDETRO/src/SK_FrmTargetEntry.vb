''' <summary>
''' Monthly targets of an MSR (target) with the amount per product group or product
''' (targetdetail), as the target reports read them.
''' </summary>
Partial Class SK_FrmTargetEntry
    Private dtDetail As DataTable

    Private Sub SK_FrmTargetEntry_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim dtMsr As DataTable = pmsFillDataTable("Select msrno, msrname From msr Order By msrname", ADOStrcnn)
        cmbMsr.DisplayMember = "msrname"
        cmbMsr.ValueMember = "msrno"
        cmbMsr.DataSource = dtMsr
        FillTargetList()
        NewTarget()
    End Sub

    Private Sub FillTargetList()
        cmbTargetNo.Items.Clear()
        For Each r As DataRow In pmsFillDataTable("Select targetno From target Order By targetno", ADOStrcnn).Rows
            cmbTargetNo.Items.Add(r("targetno") & "")
        Next
    End Sub

    Private Sub NewTarget()
        Dim dt As DataTable = pmsFillDataTable("Select Max(Val(targetno)) As m From target", ADOStrcnn)
        cmbTargetNo.Text = CStr(If(dt.Rows.Count > 0, Val(dt.Rows(0)(0) & "") + 1, 1))
        dtpMonth.Value = Date.Today
        ShowDetail("")
    End Sub

    Private Sub ShowDetail(ByVal TargetNo As String)
        dtDetail = pmsLoadGridMaster(dgMaster, "Select groupname, pno, amount, targetno From targetdetail Where targetno = ?", "Group,Product No,Amount", TargetNo)
        dgMaster.Columns("targetno").Visible = False
        dgMaster.Columns(0).Width = 220
    End Sub

    Private Sub cmbTargetNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTargetNo.SelectedIndexChanged
        Dim dt As DataTable = pmsFillParamTable("Select msrno, targetmonth From target Where targetno = ?", cmbTargetNo.Text)
        If dt.Rows.Count > 0 Then
            cmbMsr.SelectedValue = dt.Rows(0)("msrno")
            If Not IsDBNull(dt.Rows(0)("targetmonth")) Then dtpMonth.Value = CDate(dt.Rows(0)("targetmonth"))
        End If
        ShowDetail(cmbTargetNo.Text)
    End Sub

    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNew.Click
        NewTarget()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        If cmbTargetNo.Text.Trim = "" Or cmbMsr.SelectedValue Is Nothing Then Exit Sub
        dgMaster.EndEdit()
        Dim Head As New DataTable
        Head.Columns.Add("targetno") : Head.Columns.Add("msrno", GetType(Double)) : Head.Columns.Add("targetmonth", GetType(Date))
        Head.Rows.Add(cmbTargetNo.Text.Trim, cmbMsr.SelectedValue, DateSerial(dtpMonth.Value.Year, dtpMonth.Value.Month, 1))
        For Each r As DataRow In dtDetail.Rows
            If r.RowState <> DataRowState.Deleted Then r("targetno") = cmbTargetNo.Text.Trim
        Next
        pmsSaveGridMaster(Head, "target", "", "targetno = ?", New Object() {cmbTargetNo.Text.Trim})
        pmsSaveGridMaster(dtDetail, "targetdetail", "", "targetno = ?", New Object() {cmbTargetNo.Text.Trim})
        FillTargetList()
        MsgBox("Target " & cmbTargetNo.Text & " Saved.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If MsgBox("Delete Target " & cmbTargetNo.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        pmsSaveGridMaster(New DataTable, "targetdetail", "", "targetno = ?", New Object() {cmbTargetNo.Text.Trim})
        pmsSaveGridMaster(New DataTable, "target", "", "targetno = ?", New Object() {cmbTargetNo.Text.Trim})
        FillTargetList()
        NewTarget()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
