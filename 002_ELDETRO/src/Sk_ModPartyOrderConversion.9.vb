' For each row of a conversion grid, records the converted quantity and the target invoice on the
' matching packdetail line, then flags the parent Pack record as converted to a sale or a TOUT.
' Rows whose first column does not give a positive number are skipped. Errors never stop the loop,
' because a failing statement is passed over.
Partial Module Sk_ModPartyOrderConversion

    Public Function P_ConvertGridToPack(ByRef P_ConvertGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo Err_Handel
        ' This second On Error replaces the first, so a failing query or a non-numeric Pno1 cell
        ' is skipped silently and the next statement runs.
        On Error Resume Next

        Dim StrQry1 = String.Empty
        Dim StrQry2 = String.Empty
        Dim lnConvType As String = String.Empty
        Dim lnInvNo As String = String.Empty
        Dim lnDrRec As String = String.Empty

        Dim lnCncAmount As Double
        Dim lnCncBillType As String = String.Empty
        Dim lnPno1 As Integer
        Dim lnBatchNo As String = String.Empty
        Dim lnRowCount As Integer

        Dim J As Integer = 0
        lnRowCount = 0
        ' Rows - 1 lets the loop start at row 0, so any header row is read too; the check below
        ' filters it out.
        lnRowCount = P_ConvertGrid.Rows - 1
        For J = 0 To lnRowCount

            ' Column 0 is matched against invno, column 2 against batchno, and column 4 against
            ' ProductPos.
            lnBatchNo = P_ConvertGrid.TextMatrix(J, 0)
            lnPno1 = P_ConvertGrid.TextMatrix(J, 1)
            lnCncBillType = P_ConvertGrid.TextMatrix(J, 2)
            lnCncAmount = Val(P_ConvertGrid.TextMatrix(J, 3))
            lnDrRec = P_ConvertGrid.TextMatrix(J, 4)
            lnInvNo = P_ConvertGrid.TextMatrix(J, 5)
            lnConvType = P_ConvertGrid.TextMatrix(J, 6)
            ' Val returns 0 for a header caption or an empty cell, so those rows are ignored. A
            ' value such as "12A" gives 12 and is processed.
            If Val(lnBatchNo) > 0 Then
                ' Outside the pmsIxvalinEnt setup the quantity replaces convqty; in it, the
                ' quantity is added.
                If pmsIxvalinEnt = False Then
                    ' Text values have their single quotes doubled to fit the SQL literals.
                    ' Numeric keys pass through Val.
                    StrQry1 = "Update packdetail set convqty = " & lnCncAmount.ToString.Trim & " , Conv_Inv='" & lnInvNo.Trim.Replace("'", "''") & "', Conv_InvType ='" & lnConvType.Replace("'", "''") & "' where invno = '" & lnBatchNo.Trim.Replace("'", "''") & "' And Pno1 = " & Val(lnPno1).ToString.Trim & " And batchno = '" & lnCncBillType.Trim.Replace("'", "''") & "' And ProductPos = " & Val(lnDrRec).ToString.Trim
                Else
                    StrQry1 = "Update packdetail set convqty = convqty +" & lnCncAmount.ToString.Trim & " , Conv_Inv='" & LTrim(RTrim(lnInvNo)).Replace("'", "''") & "', Conv_InvType ='" & lnConvType.Replace("'", "''") & "' where invno = '" & lnBatchNo.Trim.Replace("'", "''") & "' And Pno1 = " & Val(lnPno1).ToString.Trim & " And batchno = '" & lnCncBillType.Trim.Replace("'", "''") & "' And ProductPos = " & Val(lnDrRec).ToString.Trim
                End If
                ' The test ignores case and surrounding spaces, so " tout" matches TOUT. Each type
                ' sets its own flag and invoice column on Pack.
                If lnConvType.Trim.ToUpper = "SALE" Then
                    StrQry2 = "Update Pack set convert=true , con_inv = '" & lnInvNo.Trim.Replace("'", "''") & "', Con_InvType='SALE' where invno = '" & lnBatchNo.Trim.Replace("'", "''") & "'"
                ElseIf lnConvType.Trim.ToUpper = "TOUT" Then
                    StrQry2 = "Update Pack set convert_Tout=true , con_invTout = '" & lnInvNo.Trim.Replace("'", "''") & "', Con_InvType='TOUT' where invno = '" & lnBatchNo.Trim.Replace("'", "''") & "'"
                End If

                pms.Db.Execute(StrQry1)

                pms.Db.Execute(StrQry2)
            End If
        Next

        StrQry1 = Nothing
        StrQry2 = Nothing
        lnConvType = Nothing
        lnInvNo = Nothing
        lnDrRec = Nothing

        lnCncAmount = Nothing
        lnCncBillType = Nothing
        lnPno1 = Nothing
        lnBatchNo = Nothing
        lnRowCount = Nothing
        J = Nothing
        Exit Function

' Resume Next continues at the statement after the one that failed.
Err_Handel:
        Resume Next
    End Function

End Module
