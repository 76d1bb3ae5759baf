''' <summary>
''' Exports the sales, credit notes or money receipts of a date range as Tally XML, through the
''' same exporter as the print-series screen (files under OPERATION\TALLYXML).
''' </summary>
Partial Class pmsFrmTallyXmlExport
    Private Sub pmsFrmTallyXmlExport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbType.Items.AddRange(New Object() {"SALE", "CREDIT NOTE", "MONEY RECEIPT"})
        cmbType.SelectedIndex = 0
        If cdt1.Year > 1900 Then dtpFrom.Value = cdt1
        If cdt2.Year > 1900 Then dtpTo.Value = cdt2
    End Sub

    Private Sub cmdExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExport.Click
        Dim Sql As String = Split("Select invno From sale Where invdate Between ? And ? Order By invdate, invno|Select creditno From credit Where creditdate Between ? And ? Order By creditdate, creditno|Select mno From money Where mdate Between ? And ? Order By mdate, mno", "|")(cmbType.SelectedIndex)
        Dim List As New List(Of String)
        For Each r As DataRow In pmsFillParamTable(Sql, dtpFrom.Value.Date, dtpTo.Value.Date).Rows
            List.Add("'" & Replace(r(0) & "", "'", "''") & "'")
        Next
        If List.Count = 0 Then
            MsgBox("Nothing To Export In This Period.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        Dim Tally As New clsPmsToTallyExport
        Select Case cmbType.SelectedIndex
            Case 0 : Tally.dmCreateTallyXmlForSalesVoucher(String.Join(",", List), chkInventory.Checked, True)
            Case 1 : Tally.pmsCreateXmlForCreditNote(String.Join(",", List), chkInventory.Checked, True)
            Case 2 : Tally.pmsCreateXmlForVoucher("MONEY", String.Join(",", List), chkInventory.Checked, True)
        End Select
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
