''' <summary>
''' Quantity schemes read by the sale entry (ModFunctions, Form3): on product pnoon, for party
''' Pcode (0 = every party), Scheme1 bought gives scheme2 free, between [from] and [to] (blank =
''' open).
''' </summary>
Partial Class SK_FrmSchemeMaster
    Private dtScheme As DataTable

    Private Sub SK_FrmSchemeMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtScheme = pmsLoadGridMaster(dgMaster, "Select pnoon, Pcode, Scheme1, scheme2, scheme3, [from], [to], pnofrom, pnofrom1, orderby From scheme Order By pnoon, Pcode, Scheme1",
                                     "Product No,Party Code,Scheme Qty,Free Qty,Scheme 3,From,To,Pno From,Pno From 1,Order")
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        dgMaster.EndEdit()
        pmsSaveGridMaster(dtScheme, "scheme")
        MsgBox("Scheme Master Saved.", MsgBoxStyle.Information, "Scheme Master")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
