' Applies or reverses release quantities on order detail records for the items listed in a grid.
' The comma-separated order numbers become positional parameters, and one trailing parameter
' carries the current grid row's item. For each grid row, the code queries the matching order
' detail rows and walks them. Each record is updated and saved before the loop moves to the next
' record or grid row.
Partial Module Module777
    ''' <summary>
    ''' P_Type 0 adds the row's quantity to ReleaseQty. Any other value subtracts it. The function
    ''' sets no return value.
    ''' </summary>
    Public Function rKSaveOrderReleseDetail_Grid(ByRef P_OrderNo As Object, ByRef P_ListGrid As Object, Optional ByRef P_Type As Integer = 0)
        ' A failing conversion, query or update does not stop the function. It moves on to the
        ' next statement, so later grid rows are still processed.
        On Error Resume Next
        Dim strSql As String
        Dim I As Integer
        Dim lQty As Double, lRelease As Double, lRemainVal As Double
        Dim lRemainingQty As Double, lUsedQty As Double, lTotalRequiredQty As Double, lTotalRemainingQty As Double
        Dim lItemname As Integer, iLoop As Integer
        ' Val reads only the leading number, so "12,15" passes as 12, while "0" or text that
        ' starts with a letter exits at once.
        If Val(P_OrderNo) = 0 Then Exit Function
        Dim rstTemp As New ADODB.Recordset
        Dim cmdTemp As New ADODB.Command
        Dim prmItem As ADODB.Parameter
        Dim sOrderMarks As String = ""
        cmdTemp.ActiveConnection = G_Con
        ' One "?" is added per order number. Each part goes through Val, so an empty part binds as
        ' 0.
        For Each sOrderPart As String In Split(CStr(P_OrderNo), ",")
            If sOrderMarks = "" Then
                sOrderMarks = "?"
            Else
                sOrderMarks = sOrderMarks & ", ?"
            End If
            cmdTemp.Parameters.Append(cmdTemp.CreateParameter(, ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , Val(sOrderPart)))
        Next
        ' The item parameter is appended after all order parameters because "?" markers bind by
        ' position and Pno1 is the last marker.
        prmItem = cmdTemp.CreateParameter(, ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , 0)
        cmdTemp.Parameters.Append(prmItem)
        For iLoop = 1 To P_ListGrid.rows - 1
            lItemname = P_ListGrid.Get_TextMatrix(iLoop, 14)
            lRemainingQty = P_ListGrid.Get_TextMatrix(iLoop, 4)
            lUsedQty = P_ListGrid.Get_TextMatrix(iLoop, 5)
            ' Column 4 plus column 5 gives the total to release or reverse for this item.
            lTotalRequiredQty = Val(lRemainingQty) + Val(lUsedQty)
            lTotalRemainingQty = 0
            lQty = 0
            lRelease = 0
            lRemainVal = 0
            strSql = ""
            strSql = "Select * From OrderIndetail Where sno In (" & sOrderMarks & ") And Pno1 = (?)"
            cmdTemp.CommandText = strSql
            prmItem.Value = Val(lItemname)
            ' Cursor type 3 is static and lock type 2 is pessimistic, which makes RecordCount
            ' usable and the fields writable.
            rstTemp.Open(cmdTemp, , 3, 2)
            I = rstTemp.RecordCount
            If I > 0 Then
                Do While Not rstTemp.EOF
                    If P_Type = 0 Then
                        ' For example, quantity 10, free 2 and ReleaseQty 4 leave 8 open. A
                        ' requirement of 5 sets ReleaseQty to 9. A requirement of 11 sets it to 12
                        ' and carries 8 forward.
                        lQty = rstTemp.Fields("quantity").Value + rstTemp.Fields("free").Value
                        lRelease = rstTemp.Fields("ReleaseQty").Value
                        lRemainVal = Val(lQty) - Val(lRelease)
                        If Val(lTotalRequiredQty) <= Val(lRemainVal) Then
                            lRelease = Val(lRelease) + Val(lTotalRequiredQty)
                            rstTemp.Fields("ReleaseQty").Value = Val(lRelease)
                            lTotalRemainingQty = Val(lTotalRequiredQty)
                        Else
                            lRelease = Val(lRelease) + Val(lRemainVal)
                            rstTemp.Fields("ReleaseQty").Value = Val(lRelease)
                            lTotalRemainingQty = Val(lTotalRemainingQty) + Val(lRemainVal)
                        End If
                    Else
                        ' In reversal mode, ReleaseQty is reduced by the requirement and floored
                        ' at zero.
                        lRelease = rstTemp.Fields("ReleaseQty").Value
                        If Val(lTotalRequiredQty) <= Val(lRelease) Then
                            lRelease = Val(lRelease) - Val(lTotalRequiredQty)
                            rstTemp.Fields("ReleaseQty").Value = Val(lRelease)
                            lTotalRemainingQty = Val(lTotalRequiredQty)
                        Else
                            lRelease = 0
                            rstTemp.Fields("ReleaseQty").Value = Val(lRelease)
                            lTotalRemainingQty = Val(lTotalRemainingQty) + Val(lRelease)
                        End If
                    End If
                    rstTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    rstTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    ' The loop stops once the accumulated amount equals the requirement, so later
                    ' records for the item stay unchanged.
                    If Val(lTotalRemainingQty) = Val(lTotalRequiredQty) Then Exit Do
                    rstTemp.MoveNext()
                Loop
            End If
            ' The recordset is closed here so the same object can be reopened with the next item's
            ' parameter.
            If rstTemp IsNot Nothing Then rstTemp.Close()
        Next
        I = 0
        lRelease = 0
        lQty = 0
        lTotalRemainingQty = 0
        lTotalRequiredQty = 0
        lUsedQty = 0
        lRemainVal = 0
        lItemname = 0
        iLoop = 0
    End Function
End Module
