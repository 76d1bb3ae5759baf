' Builds SQL text for Access-style date syntax that selects one product's unexpired stock rows,
' optionally filtered by batch and quantity and ordered by entry date.
Imports System.Data.OleDb
Imports Ionic.Zip
Imports System.Net.Mail
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox


Partial Module Sk_ModPartyOrderConversion

    Private Function PMS180BuildStockExpiryQuery(ProductNo As Object, expDate As Date, Optional BatchNo As String = "", Optional QuantityClause As String = "", Optional SortDirection As String = "") As String
        Dim Qrystk = "Select * From Stock Where Pno1 = (" & Val(ProductNo) & ")"

        If BatchNo.Trim <> "" Then
            ' Doubling single quotes keeps a batch number such as O'1 inside the string literal.
            Qrystk = Qrystk & " and batchno='" & Replace(BatchNo.Trim(), "'", "''") & "'"
        End If

        If QuantityClause.Trim <> "" Then
            ' The caller supplies both operator and value, e.g. "> 0".
            Qrystk = Qrystk & " And Quantity " & QuantityClause
        End If

        ' Rows with no expiry date are kept as never expiring.
        Qrystk = Qrystk & " And (ExpDate > #" & Format(expDate, "MM/dd/yyyy") & "# Or ExpDate Is Null)"

        ' Any value other than ASC or DESC falls back to the default ascending order.
        If SortDirection.Trim() <> "" AndAlso (SortDirection.Trim().ToUpper() = "ASC" OrElse SortDirection.Trim().ToUpper() = "DESC") Then
            Qrystk = Qrystk & " Order BY entdate " & SortDirection.Trim()
        Else
            Qrystk = Qrystk & " Order BY entdate"
        End If

        Return Qrystk
    End Function

End Module
