' Builds lookup tables from an open receipt recordset, keyed by product number and by product plus
' batch, then fills supplier, invoice number and invoice date values from a matched entry. Each
' stored array keeps fields in a fixed order that the apply routine reads by position. Callers
' load the tables first, then look up, then apply.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Newtonsoft.Json
Partial Module Module2
    Private Function PmsNearExpiryProductKey(ByVal pPno1 As Object) As String
        ' Val then Str normalises the number, so "0012" and "12" give the same key; Str's leading
        ' sign space is trimmed away.
        PmsNearExpiryProductKey = LTrim(RTrim(Str(Val(pPno1))))
    End Function
    Private Function PmsNearExpiryBatchKey(ByVal pPno1 As Object, ByVal pBatchNo As Object) As String
        ' A null batch gives the product key alone; batch text is trimmed and upper-cased, so case
        ' differences match.
        PmsNearExpiryBatchKey = PmsNearExpiryProductKey(pPno1) & UCase(Trim(IIf(IsDBNull(pBatchNo), "", pBatchNo)))
    End Function
    Private Sub PmsLoadNearExpiryReceiptInfo(ByVal pRs As ADODB.Recordset, ByVal pByBatch As Dictionary(Of String, Object()), ByVal pByProduct As Dictionary(Of String, Object()))
        Dim lInfo As Object()

        On Error Resume Next
        If pRs Is Nothing Then Exit Sub
        If pRs.State <> ObjectStateEnum.adStateOpen OrElse pRs.BOF Then Exit Sub
        pRs.MoveFirst()
        Do While Not pRs.EOF
            lInfo = New Object() {pRs.Fields("Party").Value, pRs.Fields("Type").Value, pRs.Fields("Sno").Value, pRs.Fields("Invno").Value, pRs.Fields("Sdate").Value, pRs.Fields("Invdate").Value, pRs.Fields("Batchno").Value, pRs.Fields("Pno1").Value}

            ' Only the first row for each key is kept, so the recordset's order decides which
            ' receipt wins.
            If Not pByBatch.ContainsKey(PmsNearExpiryBatchKey(pRs.Fields("Pno1").Value, pRs.Fields("Batchno").Value)) Then
                pByBatch.Add(PmsNearExpiryBatchKey(pRs.Fields("Pno1").Value, pRs.Fields("Batchno").Value), lInfo)
            End If
            If Not pByProduct.ContainsKey(PmsNearExpiryProductKey(pRs.Fields("Pno1").Value)) Then
                pByProduct.Add(PmsNearExpiryProductKey(pRs.Fields("Pno1").Value), lInfo)
            End If

            pRs.MoveNext()
        Loop
    End Sub
    Private Function PmsTryGetNearExpiryInfo(ByVal pLookup As Dictionary(Of String, Object()), ByVal pKey As String, ByRef pInfo As Object()) As Boolean
        If pLookup Is Nothing Then Return False
        ' On a miss TryGetValue resets pInfo to Nothing.
        If Not pLookup.TryGetValue(pKey, pInfo) Then Return False
        Return True
    End Function
    Private Sub PmsApplyNearExpiryReceiptInfo(ByVal pInfo As Object(), ByRef pSpl As Object, ByRef pInvNo As Object, ByRef pInvDate As Object, ByVal pOpeningOnly As Boolean)
        On Error Resume Next
        pSpl = pInfo(0)
        If pOpeningOnly Then
            pInvNo = "OPENING"
            pInvDate = "OPENING"
        Else
            ' For example type "P", serial 5 and invoice "A1" give "P-5::A1".
            pInvNo = pInfo(1) & "-" & pInfo(2) & "::" & pInfo(3)
            ' If both dates are null, pInvDate keeps its incoming value.
            If Not IsDBNull(pInfo(4)) And Not IsDBNull(pInfo(5)) Then
                pInvDate = Format(CDate(pInfo(4)), "dd/MM/yy") & "::" & Format(CDate(pInfo(5)), "dd/MM/yy")
            ElseIf Not IsDBNull(pInfo(4)) Then
                pInvDate = Format(CDate(pInfo(4)), "dd/MM/yy")
            ElseIf Not IsDBNull(pInfo(5)) Then
                pInvDate = "::" & Format(CDate(pInfo(5)), "dd/MM/yy")
            End If
        End If
    End Sub
    Private Function PmsPartyCounterExpiryKey(ByVal pInvNo As Object, ByVal pPno1 As Object, ByVal pBatchNo As Object) As String
        ' The trimmed invoice number, then "|", then the batch key.
        PmsPartyCounterExpiryKey = Trim(IIf(IsDBNull(pInvNo), "", pInvNo)) & "|" & PmsNearExpiryBatchKey(pPno1, pBatchNo)
    End Function
End Module
