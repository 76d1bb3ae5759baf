' For each grid row after the first, adds columns 4 and 5 into one quantity and applies it to the
' companyorderdetail rows whose sno is among P_OrderNo and whose Pno1 equals the grid's column 38.
' When P_Type is 0, the quantity is added to ReleaseQty, capped by each detail's open balance
' (quantity minus ReleaseQty). Otherwise it is subtracted from ReleaseQty, which is floored at
' zero. One recordset is reopened and closed for each grid row, and On Error Resume Next lets the
' loop go on past any failing step.
Partial Module Module1201
    Public Function Sk_SaveOrderReleseDetail_Grid_Tin(ByRef P_OrderNo As Object, ByRef P_ListGrid As Object, Optional ByRef P_Type As Integer = 0)

        On Error Resume Next

        Dim J As Integer
        Dim S_V As Integer
        Dim QuntityIn As Double
        Dim BookedQty As Double
        Dim ReleaseQty As Double
        Dim ReleasingQty As Double

        Dim Pno1 As Object
        Dim Pno2 As Object
        Dim Pno4 As Long
        Dim Qty As Integer

        Dim MSQL As String = String.Empty
        Dim Rs As ADODB.Recordset

        Rs = New ADODB.Recordset

        ' Row 0 is skipped as the header, so the loop covers rows 1 to rows minus 1.
        Qty = P_ListGrid.rows - 1
        For S_V = 1 To Qty

            Pno4 = P_ListGrid.TextMatrix(S_V, 38)
            Pno1 = P_ListGrid.TextMatrix(S_V, 4)
            Pno2 = P_ListGrid.TextMatrix(S_V, 5)

            ' For example, 3 in column 4 and 2 in column 5 give 5 to apply.
            QuntityIn = Val(Pno1) + Val(Pno2)

            ReleasingQty = 0
            BookedQty = 0
            ReleaseQty = 0
            Pno2 = 0

            ' P_OrderNo is placed inside IN (...), so it may hold several comma-separated sno
            ' values.
            MSQL = "Select * From companyorderdetail Where sno In (" & P_OrderNo & ")" & _
                   " And Pno1 = (" & Val(Pno4) & ")"

            Rs.Open(MSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            With Rs
                J = .RecordCount
                If J > 0 Then
                    Do Until .EOF
                        If P_Type = 0 Then
                            BookedQty = .Fields("quantity").Value
                            ReleaseQty = .Fields("ReleaseQty").Value
                            ' Open balance, for example quantity 10 minus ReleaseQty 7 gives 3.
                            ' With 5 to apply, the else branch raises ReleaseQty to 10 and counts
                            ' 3 as released.
                            Pno2 = Val(BookedQty) - Val(ReleaseQty)
                            If Val(QuntityIn) <= Val(Pno2) Then
                                ReleaseQty = Val(ReleaseQty) + Val(QuntityIn)
                                .Fields("ReleaseQty").Value = Val(ReleaseQty)
                                ReleasingQty = Val(QuntityIn)
                            Else
                                ReleaseQty = Val(ReleaseQty) + Val(Pno2)
                                .Fields("ReleaseQty").Value = Val(ReleaseQty)
                                ReleasingQty = Val(ReleasingQty) + Val(Pno2)
                            End If
                        Else
                            ReleaseQty = .Fields("ReleaseQty").Value
                            ' When P_Type is not 0, the grid quantity is taken back out of
                            ' ReleaseQty.
                            If Val(QuntityIn) <= Val(ReleaseQty) Then
                                ReleaseQty = Val(ReleaseQty) - Val(QuntityIn)
                                .Fields("ReleaseQty").Value = Val(ReleaseQty)
                                ReleasingQty = Val(QuntityIn)
                            Else
                                ReleaseQty = 0
                                .Fields("ReleaseQty").Value = Val(ReleaseQty)
                                ReleasingQty = Val(ReleasingQty) + Val(ReleaseQty)
                            End If
                        End If
                        .UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        .UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        ' Stops once the released amount equals the grid quantity. Otherwise the
                        ' loop moves on to the next matching detail row.
                        If Val(ReleasingQty) = Val(QuntityIn) Then Exit Do
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
        Next S_V

        J = Nothing
        S_V = Nothing
        QuntityIn = Nothing
        BookedQty = Nothing
        ReleaseQty = Nothing
        ReleasingQty = Nothing

        Pno1 = Nothing
        Pno2 = Nothing
        Pno4 = Nothing

        MSQL = Nothing

    End Function
End Module
