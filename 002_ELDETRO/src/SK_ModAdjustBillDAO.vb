''' <summary>
''' Inserts a condition after the first whole-word, case-insensitive WHERE, so rows with Sale.Cancel
''' equal to 'Y' are excluded.
''' </summary>
Module SK_ModAdjustBillDAO

    Friend Function Sk_ExcludeCancelledSaleBillsFromMoneyReceiptAdjustment(ByVal P_Sql As String) As String

        Dim LM_I As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(P_Sql, "(?i)\bwhere\b")
        If LM_I.Success Then
            Return (P_Sql.Insert(LM_I.Index + LM_I.Length, " (Sale.Cancel Is Null Or Sale.Cancel <> 'Y') And"))
        Else
            ' Without a WHERE clause, the query comes back unchanged and cancelled bills are not
            ' filtered.
            Return (P_Sql)
        End If

    End Function


End Module
