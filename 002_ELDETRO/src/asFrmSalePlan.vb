''' <summary>
''' Sale plans picked in the sale and transfer-out entry (txtSalePlan): each gives the rate base
''' (PURCHASERATE, PURCHASENET, MRP or SALERATE), "+" or "-" with a percentage on that base, the
''' tax plan to set and up to four discounts (see asSetSalePlan).
''' </summary>
Partial Class asFrmSalePlan
    Private dtPlan As DataTable

    Private Sub asFrmSalePlan_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtPlan = pmsLoadGridMaster(dgMaster, "Select [name], taxplan, Saleratetype, Saleratetypecal, saleratetypeper, disc1, disc2, disc3, disc4 From saleplan Order By [name]",
                                   "Plan Name,Tax Plan,Rate Base,+/-,Rate %,Disc 1,Disc 2,Disc 3,Disc 4")
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        dgMaster.EndEdit()
        pmsSaveGridMaster(dtPlan, "saleplan")
        MsgBox("Sale Plan Saved.", MsgBoxStyle.Information, "Sale Plan")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
