Partial Public Class pmsEssGbNet
    ''' <summary>
    ''' Marks a sale invoice number as used once the invoice is saved (state 1, dated with the
    ''' series date or today, held by this machine and window) and removes its lock row from xxx,
    ''' as JK_AcceptAll does for the other documents.
    ''' </summary>
    Public Sub JK_AcceptSale(ByVal P_Sno As String, ByVal rejWndId As String)
        On Error Resume Next
        If P_Sno Is Nothing OrElse P_Sno.Trim = "" Then Exit Sub
        Dim invDate As Date = If(IsDate(rP_Date), CDate(rP_Date), Date.Now)

        Dim Jtr1 As OleDb.OleDbTransaction = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
        Dim acceptCmd As New OleDb.OleDbCommand("update invnolist set usingstatus=1,invdate=?,[windowid]=?,CL=? where invno=?", G_OleCon2)
        acceptCmd.Parameters.AddWithValue("@p0", invDate.Date)
        AddTextParameter(acceptCmd, rejWndId)
        AddTextParameter(acceptCmd, P_Cmp)
        AddTextParameter(acceptCmd, P_Sno)
        acceptCmd.Transaction = Jtr1
        acceptCmd.ExecuteNonQuery()
        Jtr1.Commit()
        acceptCmd.Dispose()

        Dim Jtr As OleDb.OleDbTransaction = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
        Dim lockCmd As New OleDb.OleDbCommand("Delete * from xxx  where ucase(sno) =?", G_OleCon)
        AddTextParameter(lockCmd, "SALE" & UCase(P_Sno))
        lockCmd.Transaction = Jtr
        lockCmd.ExecuteNonQuery()
        Jtr.Commit()
        lockCmd.Dispose()
    End Sub
End Class
