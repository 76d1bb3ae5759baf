Partial Module SK_ModAdjustBill

    ''' <summary>Sk_AdjustBillDAO on the company database.</summary>
    Public Sub Sk_AdjustBill(ByVal P_Sno As Object, ByVal P_Pcode As Object, ByVal P_Date As Object, ByVal P_Amount As Object, ByRef P_Lbl As Label, ByVal P_AdType As ADJ_TYPE)
        SK_ModAdjustBillDAO.Sk_AdjustBillDAO(P_Sno, P_Pcode, P_Date, Val(P_Amount & ""), P_Lbl, P_AdType, pms.Db)
    End Sub

End Module
