Partial Public Class clsPmsFormInformations

    ''' <summary>Ctrl+D / F11 on the transfer-out screen: the product's earlier sale and transfer-out lines.</summary>
    Public Sub pmsLoad_CTRL_D_TOUT_Qty(ByVal frm As Object, ByVal Title As String)
        PreviousSaleDetails_CTRL_D_Product_Sale(frm, 1, 0, False)
    End Sub

    ''' <summary>Ctrl+E on the transfer-out screen: the product's purchase details.</summary>
    Public Sub pmsShowCTRL_E_TOUT_ON_Product(ByVal frm As Object, ByVal Title As String)
        pmsLoad_Sale_Product_CTRL_E(frm, Title, 0, False)
    End Sub

End Class
