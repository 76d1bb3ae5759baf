''' <summary>
''' Finds orders by their number or reference (the party's SRO) and shows the sale invoices made
''' against each (sale.orderno).
''' </summary>
Partial Class frmInvoiceSerachLinked
    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSearch.Click
        Dim Key As String = "%" & txtSearch.Text.Trim & "%"
        dgResult.DataSource = pmsFillParamTable("Select orderin.sno As [Order No], orderin.[date] As [Order Date], orderin.refno As [Ref No], party.pname As Party, orderin.total As [Order Total], " &
                                                "sale.invno As [Invoice No], sale.invdate As [Invoice Date], sale.amount As [Invoice Amount] " &
                                                "From (orderin Left Join party On orderin.pcode = party.pcode) Left Join sale On sale.orderno = orderin.sno " &
                                                "Where orderin.sno Like ? Or orderin.refno Like ? Order By orderin.[date], orderin.sno", Key, Key)
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Return Then cmdSearch.PerformClick()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
