' Looks up quantity-based schemes for a party and product and adjusts released quantities on
' order-detail records, both through ADODB recordsets opened on the shared connection G_Con.
' Sk_PartyProductSchemeOther reads the best matching row of the scheme table and turns it into a
' text such as "pnofrom-qty::pnofrom1-qty" naming other products and the quantities they earn.
' Sk_SaveOrderReleseDetail_Grid walks every grid row and spreads that row's quantity over matching
' OrderIndetail records, raising or lowering ReleaseQty. Both functions reuse one Recordset
' object, closing it before each reopen, and both continue past runtime errors instead of raising
' them.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop

Partial Module Sk_ModPartyOrderConversion
    ''' <summary>
    ''' Returns the scheme text for product P_Pno of party P_PCODE at quantity P_Qty, or an empty
    ''' string when no scheme row qualifies. With a date, schemes valid on that date are tried first
    ''' and undated schemes (From and To both Null) second; without a date, rows are matched
    ''' regardless of their dates. P_Fraction picks proportional rather than whole-multiple
    ''' quantities.
    ''' </summary>
    Public Function Sk_PartyProductSchemeOther(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Qty As Object, ByRef P_Date As Object, Optional ByRef P_Fraction As Integer = 0, Optional ByRef P_RTYPE As Integer = 0)
        On Error GoTo Err_Handler
        Dim VNQRY As String = String.Empty
        Dim VNFields As String = String.Empty
        Dim VNConcat As String = String.Empty
        Dim VDDIFF As Double, VNDDIFF As Double
        Dim VNReleaseQty As Double
        Dim VNpnofrom As Integer
        Dim VNpnofrom1 As String = String.Empty
        Dim VNScheme1 As String = String.Empty
        Dim VNScheme2 As String = String.Empty
        Dim VNScheme3 As String = String.Empty
        Dim Vncommon As Double, VNVALUE As Double, VNValue1 As Double, VNValue2 As Double, VNValue3 As Double
        Dim VNTCNT As Integer
        Dim TableName As ADODB.Recordset
        Dim SQLSCHEME As String = String.Empty
        Dim SQLSCHEME1 As String = String.Empty
        Dim SQLSCHEME2 As String = String.Empty

        TableName = New ADODB.Recordset

        If Not P_Date.ToString.Trim = "" Then

            ' VNFields was just initialised empty, so the dated lookup always runs when P_Date is
            ' not blank.
            If VNFields.ToString.Trim = "" Then
                ' Sorting by Scheme1 descending makes the first row the largest threshold not
                ' above P_Qty; only that first row is read.
                SQLSCHEME = "Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And [from] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And [To] >= #" & Format(P_Date, "MM/dd/yyyy") & "# And Scheme1 <= (" & Val(P_Qty) & ") Order By Scheme1 DESC"
                TableName.Open(SQLSCHEME, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' A static cursor is used so RecordCount gives a real count to test before reading
                ' fields.
                VNTCNT = TableName.RecordCount
                If VNTCNT > 0 Then
                    If Val(TableName("scheme1").Value.ToString) > 0 Then
                        VNValue3 = Val(TableName("Scheme1").Value.ToString)
                    Else
                        VNValue3 = 0
                    End If
                    If Val(TableName("scheme2").Value.ToString) > 0 Then
                        VNValue2 = Val(TableName("Scheme2").Value.ToString)
                    Else
                        VNValue2 = 0
                    End If
                    If Val(TableName("scheme3").Value.ToString) > 0 Then
                        VNValue1 = Val(TableName("Scheme3").Value)
                    Else
                        VNValue1 = 0
                    End If
                    VNScheme3 = ""
                    VNScheme2 = ""
                    ' A linked product is only reported when pnofrom is set and differs from the
                    ' ordered product itself.
                    If Val(TableName("pnofrom").Value.ToString) > 0 And Val(TableName("pnofrom").Value.ToString) <> Val(P_Pno) Then
                        VNpnofrom = Val(TableName("pnofrom").Value.ToString)
                        VNVALUE = Val(VNValue2)
                        If P_Fraction > 0 Then
                            ' Proportional mode, e.g. Scheme1 10, Scheme2 1, qty 25: 1 / 10 * 25 =
                            ' 2.5, kept to one decimal by the format and converted back to a
                            ' number.
                            VNVALUE = Val(VNVALUE) / VNValue3 * Val(P_Qty)
                            VNVALUE = Format(Val(VNVALUE), "########0.0")
                        Else
                            ' Whole-multiple mode, e.g. qty 25, Scheme1 10: Fix(2.5) = 2 completed
                            ' multiples, so Scheme2 1 gives 2.
                            VDDIFF = Val(P_Qty) / Val(VNValue3)
                            VDDIFF = Fix(Val(VDDIFF))
                            VNVALUE = Val(VNVALUE) * Val(VDDIFF)
                        End If
                        ' Each entry is the linked product number and its quantity joined by a
                        ' hyphen, e.g. "105-2".
                        VNScheme3 = CStr(VNpnofrom) & "-" & CStr(Val(VNVALUE))
                    End If
                    ' Same calculation as above, but pairing pnofrom1 with the Scheme3 value
                    ' instead of pnofrom with Scheme2.
                    If Val(TableName("pnofrom1").Value.ToString) > 0 And Val(TableName("pnofrom1").Value.ToString) <> Val(P_Pno) Then
                        VNpnofrom1 = Val(TableName("pnofrom1").Value.ToString)
                        VNVALUE = Val(VNValue1)
                        If P_Fraction > 0 Then
                            VNVALUE = Val(VNVALUE) / VNValue3 * Val(P_Qty)
                            VNVALUE = Format(Val(VNVALUE), "########0.0")
                        Else
                            VDDIFF = Val(P_Qty) / Val(VNValue3)
                            VDDIFF = Fix(Val(VDDIFF))
                            VNVALUE = Val(VNVALUE) * Val(VDDIFF)
                        End If
                        VNScheme2 = VNpnofrom1 & "-" & CStr(Val(VNVALUE))
                    End If
                    If VNScheme3.ToString.Trim <> "" Then
                        VNFields = VNScheme3
                    End If
                    If VNScheme2.ToString.Trim <> "" Then
                        If VNFields.ToString.Trim <> "" Then
                            ' When both links exist they are joined with "::", with the pnofrom
                            ' entry always first.
                            VNFields = VNScheme3 & "::" & VNScheme2
                        Else
                            VNFields = VNScheme2
                        End If
                    End If
                End If
                ' Closing is required before the same Recordset object can be opened again for the
                ' undated query below.
                If TableName IsNot Nothing Then
                    TableName.Close()
                End If
            End If
            ' Falls back to undated schemes only when the dated lookup found no row or no usable
            ' linked product.
            If VNFields.ToString.Trim = "" Then
                SQLSCHEME1 = "Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") And [from] is Null And [To] is Null Order By Scheme1 DESC"
                TableName.Open(SQLSCHEME1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                VNTCNT = TableName.RecordCount
                If VNTCNT > 0 Then
                    If Val(TableName("scheme1").Value.ToString) > 0 Then
                        VNValue3 = Val(TableName("Scheme1").Value.ToString)
                    Else
                        VNValue3 = 0
                    End If
                    If Val(TableName("scheme2").Value.ToString) > 0 Then
                        VNValue2 = Val(TableName("Scheme2").Value.ToString)
                    Else
                        VNValue2 = 0
                    End If
                    If Val(TableName("scheme3").Value.ToString) > 0 Then
                        VNValue1 = Val(TableName("Scheme3").Value.ToString)
                    Else
                        VNValue1 = 0
                    End If
                    VNScheme3 = ""
                    VNScheme2 = ""
                    If Val(TableName("pnofrom").Value.ToString) > 0 And Val(TableName("pnofrom").Value.ToString) <> Val(P_Pno) Then
                        VNpnofrom = Val(TableName("pnofrom").Value.ToString)
                        VNVALUE = Val(VNValue2)
                        If P_Fraction > 0 Then
                            VNVALUE = Val(VNVALUE) / VNValue3 * Val(P_Qty)
                            VNVALUE = Format(Val(VNVALUE), "########0.0")
                        Else
                            VDDIFF = Val(P_Qty) / Val(VNValue3)
                            VDDIFF = Fix(Val(VDDIFF))
                            VNVALUE = Val(VNVALUE) * Val(VDDIFF)
                        End If
                        VNScheme3 = CStr(VNpnofrom) & "-" & CStr(Val(VNVALUE))
                    End If
                    If Val(TableName("pnofrom1").Value.ToString) > 0 And Val(TableName("pnofrom1").Value.ToString) <> Val(P_Pno) Then
                        VNpnofrom1 = TableName("pnofrom1").Value
                        VNVALUE = Val(VNValue1)
                        If P_Fraction > 0 Then
                            VNVALUE = Val(VNVALUE) / VNValue3 * Val(P_Qty)
                            VNVALUE = Format(Val(VNVALUE), "########0.0")
                        Else
                            VDDIFF = Val(P_Qty) / Val(VNValue3)
                            VDDIFF = Fix(Val(VDDIFF))
                            VNVALUE = Val(VNVALUE) * Val(VDDIFF)
                        End If
                        VNScheme2 = VNpnofrom1 & "-" & CStr(Val(VNVALUE))
                    End If
                    If VNScheme3.ToString.Trim <> "" Then
                        VNFields = VNScheme3
                    End If
                    If VNScheme2.ToString.Trim <> "" Then
                        If VNFields.ToString.Trim <> "" Then
                            VNFields = VNScheme3 & "::" & VNScheme2
                        Else
                            VNFields = VNScheme2
                        End If
                    End If
                End If
                If TableName IsNot Nothing Then
                    TableName.Close()
                End If
            End If

        Else
            ' With no date the query has no date filter, so dated and undated schemes compete
            ' purely on Scheme1.
            SQLSCHEME2 = "Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") Order By Scheme1 DESC"
            TableName.Open(SQLSCHEME2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            VNTCNT = TableName.RecordCount
            If VNTCNT > 0 Then
                If Val(TableName("scheme1").Value.ToString) > 0 Then
                    VNValue3 = Val(TableName("Scheme1").Value.ToString)
                Else
                    VNValue3 = 0
                End If
                If Val(TableName("scheme2").Value.ToString) > 0 Then
                    VNValue2 = Val(TableName("Scheme2").Value.ToString)
                Else
                    VNValue2 = 0
                End If
                If Val(TableName("scheme3").Value.ToString) > 0 Then
                    VNValue1 = Val(TableName("Scheme3").Value.ToString)
                Else
                    VNValue1 = 0
                End If
                VNScheme3 = ""
                VNScheme2 = ""
                If Val(TableName("pnofrom").Value.ToString) > 0 And Val(TableName("pnofrom").Value.ToString) <> Val(P_Pno) Then
                    VNpnofrom = Val(TableName("pnofrom").Value.ToString)
                    VNVALUE = Val(VNValue2)
                    If P_Fraction > 0 Then
                        VNVALUE = Val(VNVALUE) / VNValue3 * Val(P_Qty)
                        VNVALUE = Format(Val(VNVALUE), "########0.0")
                    Else
                        VDDIFF = Val(P_Qty) / Val(VNValue3)
                        VDDIFF = Fix(Val(VDDIFF))
                        VNVALUE = Val(VNVALUE) * Val(VDDIFF)
                    End If
                    VNScheme3 = CStr(VNpnofrom) & "-" & CStr(Val(VNVALUE))
                End If
                If Val(TableName("pnofrom1").Value.ToString) > 0 And Val(TableName("pnofrom1").Value.ToString) <> Val(P_Pno) Then
                    VNpnofrom1 = TableName("pnofrom1").Value
                    VNVALUE = Val(VNValue1)
                    If P_Fraction > 0 Then
                        VNVALUE = Val(VNVALUE) / VNValue3 * Val(P_Qty)
                        VNVALUE = Format(Val(VNVALUE), "########0.0")
                    Else
                        VDDIFF = Val(P_Qty) / Val(VNValue3)
                        VDDIFF = Fix(Val(VDDIFF))
                        VNVALUE = Val(VNVALUE) * Val(VDDIFF)
                    End If
                    VNScheme2 = VNpnofrom1 & "-" & CStr(Val(VNVALUE))
                End If
                If VNScheme3.ToString.Trim <> "" Then
                    VNFields = VNScheme3
                End If
                If VNScheme2.ToString.Trim <> "" Then
                    If VNFields.ToString.Trim <> "" Then
                        VNFields = VNScheme3 & "::" & VNScheme2
                    Else
                        VNFields = VNScheme2
                    End If
                End If
            End If
            If TableName IsNot Nothing Then
                TableName.Close()
            End If
        End If
        ' The result is the accumulated text; clearing the locals afterwards does not affect the
        ' returned value.
        Sk_PartyProductSchemeOther = VNFields
        VNFields = Nothing
        VNConcat = Nothing
        VDDIFF = Nothing
        VNDDIFF = Nothing
        VNReleaseQty = Nothing
        VNpnofrom = Nothing
        VNpnofrom1 = Nothing
        VNScheme1 = Nothing
        VNScheme2 = Nothing
        VNScheme3 = Nothing
        Vncommon = Nothing
        VNVALUE = Nothing
        VNValue1 = Nothing
        VNValue2 = Nothing
        VNValue3 = Nothing
        VNTCNT = Nothing
        TableName = Nothing
        VNQRY = Nothing
        SQLSCHEME = Nothing
        SQLSCHEME1 = Nothing
        SQLSCHEME2 = Nothing
        Exit Function
' Resume Next continues with the statement after any failing one, so a failed query or missing
' field leaves values at their defaults and the function still returns whatever text was built.
Err_Handler:
        Resume Next
    End Function

    ''' <summary>
    ''' For each grid row, adds (P_Type 0) or removes (any other P_Type) the row's quantity on
    ''' ReleaseQty of the matching OrderIndetail records, moving on to the next record when one
    ''' record cannot absorb it all.
    ''' </summary>
    Public Function Sk_SaveOrderReleseDetail_Grid(ByRef P_OrderNo As Object, ByRef P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef P_Type As Integer = 0)
        On Error GoTo Err_Handler
        ' This replaces the GoTo handler set above, so errors skip the failing statement in place;
        ' a failed grid-cell conversion keeps the previous row's value in that variable.
        On Error Resume Next
        Dim vnTotalCheckQty As Double, VNTCNT As Integer
        Dim vnresi As Double, vnrem As Double, vnTotalAdjQty As Double, VNTotalRelQty As Double, VNNewTotalAdjQty As Double
        Dim VNRowNo As Integer, VNDospno As Integer, vdCnt As Integer
        Dim vnTable As String = String.Empty

        ' A zero or non-numeric order number exits before touching any record.
        If Val(P_OrderNo) = 0 Then
            Exit Function
        End If
        Dim TblOrderDetail As New ADODB.Recordset
        ' Rows are read from index 0 up to the last row, so any fixed rows at the top of the grid
        ' are processed too.
        For vdCnt = 0 To P_ListGrid.Rows - 1
            ' Column 23 holds the product number used to match Pno1; columns 4 and 5 are summed
            ' into the quantity to apply, e.g. 3 and 2 give 5.
            VNDospno = P_ListGrid.get_TextMatrix(vdCnt, 23)
            vnTotalCheckQty = P_ListGrid.get_TextMatrix(vdCnt, 4)
            vnTotalAdjQty = P_ListGrid.get_TextMatrix(vdCnt, 5)
            VNNewTotalAdjQty = Val(vnTotalCheckQty) + Val(vnTotalAdjQty)
            vnresi = 0
            vnrem = 0
            VNTotalRelQty = 0
            ' Cleared because the variable is reused below for each record's ordered total.
            vnTotalCheckQty = 0
            ' P_OrderNo is placed unquoted inside IN (...), so it can hold one number or a
            ' comma-separated list of order numbers.
            vnTable = "Select * From OrderIndetail Where sno In (" & P_OrderNo & ") And Pno1 = (" & Val(VNDospno) & ")"
            TblOrderDetail.Open(vnTable, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            VNTCNT = TblOrderDetail.RecordCount
            If VNTCNT > 0 Then
                While Not TblOrderDetail.EOF
                    If P_Type = 0 Then
                        vnTotalCheckQty = Val(TblOrderDetail("quantity").Value.ToString) + Val(TblOrderDetail("free").Value.ToString)
                        VNTotalRelQty = Val(TblOrderDetail("ReleaseQty").Value.ToString)
                        ' Room left on a record is quantity plus free minus already released, e.g.
                        ' 10 + 2 - 4 = 8.
                        vnrem = Val(vnTotalCheckQty) - Val(VNTotalRelQty)
                        ' If the whole requested amount fits (e.g. 5 <= 8), ReleaseQty grows by it
                        ' (4 to 9) and vnresi is set to the full amount, which ends the loop
                        ' below.
                        If Val(VNNewTotalAdjQty) <= Val(vnrem) Then
                            VNTotalRelQty = Val(VNTotalRelQty) + Val(VNNewTotalAdjQty)
                            TblOrderDetail.Fields("ReleaseQty").Value = Val(VNTotalRelQty)
                            vnresi = Val(VNNewTotalAdjQty)
                        Else
                            ' Otherwise the record is filled completely (ReleaseQty becomes
                            ' quantity plus free) and the amount used is added to vnresi before
                            ' moving to the next record.
                            VNTotalRelQty = Val(VNTotalRelQty) + Val(vnrem)
                            TblOrderDetail.Fields("ReleaseQty").Value = Val(VNTotalRelQty)
                            vnresi = Val(vnresi) + Val(vnrem)
                        End If
                    Else
                        ' Reverse mode subtracts from ReleaseQty; e.g. released 9, request 5
                        ' leaves 4 and ends the loop.
                        VNTotalRelQty = TblOrderDetail("ReleaseQty").Value
                        If Val(VNNewTotalAdjQty) <= Val(VNTotalRelQty) Then
                            VNTotalRelQty = Val(VNTotalRelQty) - Val(VNNewTotalAdjQty)
                            TblOrderDetail.Fields("ReleaseQty").Value = Val(VNTotalRelQty)
                            vnresi = Val(VNNewTotalAdjQty)
                        Else
                            ' When the request exceeds what was released, ReleaseQty is cleared
                            ' and vnresi does not change, so the loop goes on to the next record.
                            VNTotalRelQty = 0
                            TblOrderDetail.Fields("ReleaseQty").Value = Val(VNTotalRelQty)
                            vnresi = Val(vnresi) + Val(VNTotalRelQty)
                        End If
                    End If
                    ' Writes the changed ReleaseQty of the current record back through the
                    ' pessimistically locked recordset.
                    TblOrderDetail.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    TblOrderDetail.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

                    ' Stops once the applied amount equals the requested amount; otherwise the
                    ' next matching record is tried until EOF.
                    If Val(vnresi) = Val(VNNewTotalAdjQty) Then
                        Exit While
                    End If
                    TblOrderDetail.MoveNext()
                End While
            End If
            ' Closing lets the same Recordset be reopened for the next grid row's query.
            If TblOrderDetail IsNot Nothing Then
                TblOrderDetail.Close()
            End If
        Next vdCnt
        VNTCNT = Nothing
        vnTotalCheckQty = Nothing
        vnresi = Nothing
        vnrem = Nothing
        vnTotalAdjQty = Nothing
        VNTotalRelQty = Nothing
        VNNewTotalAdjQty = Nothing
        VNRowNo = Nothing
        VNDospno = Nothing
        vdCnt = Nothing
        TblOrderDetail = Nothing
        vnTable = Nothing
        Exit Function
' This label is only reached through the GoTo handler, which the Resume Next above replaces for
' the rest of the function.
Err_Handler:
        Resume Next
    End Function

End Module
