' Looks up the adjustment rows recorded against one bill and packs them into a single delimited
' string. The adjustment kind picks the Adjustvalue type codes and the target voucher types the
' query accepts, and every `?` placeholder gets the bill number. Each matching row adds one entry
' to four parallel comma lists, which are joined with "::". The query runs on the shared G_OleCon
' connection. A positive P_ShowDetail also hands the same bill and kind to Sk_GetAdjOnGrid_OLE for
' display on the grid.
Partial Module SK_ModAdjustBillOLE

    Public Function Sk_GetBillAdjDetail_OLE(P_Sno As Object, P_AdType As ADJ_TYPE, Optional P_ShowDetail As Integer = 0, Optional ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing) As Object

        ' Errors do not stop the function; execution moves to the next statement. If the fill
        ' fails, the table stays empty and the function returns "".
        On Error Resume Next
        Dim pTotAdjAmt As Double = 0, pAdjVchNo As String = String.Empty, pAdjvchType As String = String.Empty, pAMT As String = String.Empty
        Dim pVChNo As Object
        Dim pAMTX As Double, pVchType As Object
        Dim Count As Integer, pCount As Integer
        Dim pOLEQry As String = String.Empty, pToType As String = String.Empty, pFilter As String = String.Empty
        Dim pAllVchType As String = String.Empty
        Dim pDtTable As New DataTable
        Dim pDtAdpt As New OleDb.OleDbDataAdapter
        Dim pOleCmd As New OleDb.OleDbCommand
        ' Concatenating with "" turns a Nothing bill number into "", so the parameter always gets
        ' a string.
        Dim pSnoText As String = CStr(P_Sno & "")
        Dim pParIdx As Integer
        pFilter = ""
        '###########################################################################################################
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            ' AND binds tighter than OR, so this reads (Fromno = ? And Type In (1,11)) Or (Fromno
            ' = ? And Type = 1 And Totype = 'OpeningCR'). Both placeholders receive the same bill
            ' number.
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And Type In (1,11) Or Fromno = ? And Type = (1) And Totype = 'OpeningCR'"

        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And Type In (31,32) Or Fromno = ? And Type = (31) And Totype = 'OpeningCR'"

        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And Type In (6,7) Or Fromno = ? And Type = (6) And Totype = 'OpeningDR'"

        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And Type In (8,9) Or Fromno = ? And Type = (8) And Totype = 'OpeningDR'"

        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            ' The quoted voucher-type names are spliced into the SQL text as a literal IN list, so
            ' this query has only one placeholder.
            pAllVchType = "'Opening','Distribution','TransferOut','Journal'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (3)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            pAllVchType = "'Opening','Purchase','TransferIn'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (11)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            pAllVchType = "'Opening','Distribution','TransferOut','Journal','MJournal'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (15)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            pAllVchType = "'Opening','Purchase','TransferIn','Journal','Mjournal'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (4)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            pAllVchType = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (20)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            pAllVchType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (21)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            pAllVchType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (20)"

        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            pAllVchType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            pOLEQry = "Select * From Adjustvalue Where Fromno = ? And ToType In (" & pAllVchType & ") And Type = (21)"
        End If

        ' The shared connection is opened only if it is closed, and it is left open afterwards.
        If G_OleCon.State = ConnectionState.Closed Then G_OleCon.Open()
        pOleCmd.CommandText = pOLEQry
        pOleCmd.Connection = G_OleCon
        ' The number of placeholders is the length lost when every "?" is removed. The sale query
        ' loses 2, so two parameters are added. OleDb binds parameters by position, so the names
        ' only label them.
        For pParIdx = 1 To pOLEQry.Length - pOLEQry.Replace("?", "").Length
            pOleCmd.Parameters.AddWithValue("@Fromno" & pParIdx, pSnoText)
        Next
        pDtAdpt = New OleDb.OleDbDataAdapter(pOleCmd)
        pDtAdpt.Fill(pDtTable)
        pCount = pDtTable.Rows.Count
        If pCount > 0 Then
            For Count = 0 To pCount - 1
                pAMTX = pDtTable.Rows(Count)!Amount.ToString
                pVchType = pDtTable.Rows(Count)!Type.ToString
                ' A blank Totype is stored as a single space. This keeps pToType non-empty and
                ' keeps one entry per row, so the four lists stay aligned by position.
                If LTrim(RTrim(pDtTable.Rows(Count)!Totype.ToString)) <> "" Then
                    pAllVchType = pDtTable.Rows(Count)!Totype.ToString
                Else
                    pAllVchType = " "
                End If
                pVChNo = pDtTable.Rows(Count)!Tono.ToString
                ' Each row appends to all four lists in the same order. For example, rows with
                ' amounts 100 and 50 give pAMT "100,50".
                If pAMT = "" Then
                    pAMT = pAMTX
                Else
                    pAMT = pAMT & "," & pAMTX
                End If

                If pAdjvchType = "" Then
                    pAdjvchType = pVchType
                Else
                    pAdjvchType = pAdjvchType & "," & pVchType
                End If

                If pToType = "" Then
                    pToType = pAllVchType
                Else
                    pToType = pToType & "," & pAllVchType
                End If

                If pAdjVchNo = "" Then
                    pAdjVchNo = pVChNo
                Else
                    pAdjVchNo = pAdjVchNo & "," & pVChNo
                End If
                pTotAdjAmt = Val(pTotAdjAmt) + Val(pAMTX)
            Next
            ' For example, two rows give "S1,S2::100,50::1,11::OpeningCR, ". That is target
            ' numbers, then amounts, then type codes, then target types.
            pFilter = pAdjVchNo & "::" & pAMT & "::" & pAdjvchType & "::" & pToType
        End If
        Sk_GetBillAdjDetail_OLE = pFilter
        ' The grid is filled only when P_ShowDetail is positive, using the same bill number and
        ' adjustment kind.
        If P_ShowDetail > 0 Then
            Sk_GetAdjOnGrid_OLE(P_Sno, P_AdType, P_Tgt)
        End If
    End Function
End Module
