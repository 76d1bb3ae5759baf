' Converts a product's opening stock between strips plus loose tabs and one decimal quantity,
' using the tabs-per-strip ratio Pack1 × Pack2. Both functions read Pack1 and Pack2 from the
' Product row matched on Pno1 when P_Type is 0, or otherwise take them from the caller. The first
' function folds strips and tabs into a decimal strip count. The second splits a decimal count
' back into whole strips and leftover tabs. On Error Resume Next makes both continue past any
' failing step.
Imports ADODB

Partial Module SK_ModProdStockOpening

    '''''''''''''''''GET PRODUCT OPENING QTY' s STRIP/TAB Ratio AND RETIREVING NO OF STRIPS/TABS TO ADD IN QUANTITY'S TAB FIELD---08/12/2025

    Function SK_GetProdStockOpeningQty(ByRef P_QtyStrip As Object, ByRef P_QtyTab As Object, ByRef P_Pno As Object, Optional ByRef P_Pack1 As Object = Nothing, Optional ByRef P_Pack2 As Object = Nothing, Optional ByRef P_Type As Integer = 0) As Object
        On Error Resume Next

        Dim L_TotTabQty As Double = 0 'EX:- 31
        Dim L_Str_SR_RTO As String = String.Empty
        Dim L_TotTab As Double = 0
        Dim L_TotStrip As Double = 0
        Dim L_TotTabInStrip As Double = 0
        Dim L_Str_Pack2 As String = String.Empty
        Dim L_Str_Pack1 As String = String.Empty
        Dim L_RsVal As ADODB.Recordset

        If P_Type = 0 Then
            L_RsVal = New ADODB.Recordset()
            ' Pno1 is compared after Val, and single quotes in P_Pno are doubled so the value
            ' stays inside the SQL literal.
            L_Str_SR_RTO = "Select * From Product Where Val(Pno1) = '" & Replace(P_Pno & "", "'", "''") & "'"
            L_RsVal.Open(L_Str_SR_RTO, G_Con, 3, LockTypeEnum.adLockUnspecified)
            ' Only the current row is read; blank pack fields leave the pack strings empty, so Val
            ' gives 0.
            If L_RsVal.Fields("Pack1").Value.ToString <> "" Then
                L_Str_Pack1 = L_RsVal.Fields("Pack1").Value
            End If
            If L_RsVal.Fields("Pack2").Value.ToString <> "" Then
                L_Str_Pack2 = L_RsVal.Fields("Pack2").Value
            End If
            If L_RsVal IsNot Nothing Then L_RsVal.Close()
        Else
            L_Str_Pack1 = Val(P_Pack1)
            L_Str_Pack2 = Val(P_Pack2)
        End If

        ' Tabs per strip. For example, Pack1 = 1 and Pack2 = 10 give 10.
        L_TotTabInStrip = Val(L_Str_Pack1) * Val(L_Str_Pack2)
        L_TotStrip = Val(P_QtyStrip) * Val(L_TotTabInStrip)
        L_TotTab = Val(P_QtyTab) + Val(L_TotStrip)
        ' Example: 3 strips and 1 tab at 10 per strip give 30 + 1 = 31 tabs, and 31 / 10 = 3.1.
        ' Format then returns "3.10", with at least two and at most four decimals.
        L_TotTabQty = Val(L_TotTab) / Val(L_TotTabInStrip)
        SK_GetProdStockOpeningQty = Format(Val(L_TotTabQty), "########0.00##")

        L_TotTabQty = Nothing
        L_Str_SR_RTO = Nothing
        L_TotTab = Nothing
        L_TotStrip = Nothing
        L_TotTabInStrip = Nothing
        L_Str_Pack2 = Nothing
        L_Str_Pack1 = Nothing
        L_RsVal = Nothing
    End Function

    Function SK_GetProdStockOpQtyStripTab(ByRef P_Pno As Object, ByRef P_Qty As Object, ByRef P_QtyStrip As Object, ByRef P_QtyTab As Object, Optional ByRef P_Pack1 As Object = Nothing, Optional ByRef P_Pack2 As Object = Nothing, Optional ByRef P_Type As Integer = 0) As Object
        On Error Resume Next

        Dim L_TotTabQty As Double = 0 'EX:- 31
        Dim L_Str_SR_RTO As String = String.Empty
        Dim L_TotTab As Double = 0
        Dim L_TotStrip As Double = 0
        Dim L_TotTabInStrip As Double = 0
        Dim L_Pack2, L_Pack1 As Double
        Dim L_RsVal As ADODB.Recordset

        If P_Type = 0 Then
            L_RsVal = New ADODB.Recordset()
            L_Str_SR_RTO = "Select * From Product Where Val(Pno1) = '" & Replace(P_Pno & "", "'", "''") & "'"
            L_RsVal.Open(L_Str_SR_RTO, G_Con, 3, LockTypeEnum.adLockUnspecified)
            If L_RsVal.Fields("Pack1").Value.ToString <> "" Then
                L_Pack1 = L_RsVal.Fields("Pack1").Value
            End If
            If L_RsVal.Fields("Pack2").Value.ToString <> "" Then
                L_Pack2 = L_RsVal.Fields("Pack2").Value
            End If
            If L_RsVal IsNot Nothing Then L_RsVal.Close()
        Else
            L_Pack1 = Val(P_Pack1)
            L_Pack2 = Val(P_Pack2)
        End If

        L_TotTabInStrip = Val(L_Pack1) * Val(L_Pack2)
        L_TotStrip = Val(P_Qty) * Val(L_TotTabInStrip)
        ' Example: P_Qty 3.1 at 10 per strip gives 31 tabs; 31 Mod 10 leaves 1 loose tab, and
        ' Fix(31 / 10) gives 3 whole strips.
        L_TotTab = Val(L_TotStrip) Mod Val(L_TotTabInStrip)
        L_TotTab = Fix(Val(L_TotTab))
        L_TotTabQty = Val(L_TotStrip) / Val(L_TotTabInStrip)
        L_TotTabQty = Fix(Val(L_TotTabQty))

        ' The results go back to the caller only through these ByRef parameters.
        P_QtyStrip = Val(L_TotTabQty)
        P_QtyTab = Val(L_TotTab)

        L_TotTabQty = Nothing
        L_TotTab = Nothing
        L_TotStrip = Nothing
        L_TotTabInStrip = Nothing
        L_Pack2 = Nothing
        L_Pack1 = Nothing
        L_Str_SR_RTO = Nothing
        L_RsVal = Nothing
    End Function

End Module
