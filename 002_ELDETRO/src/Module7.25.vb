' Computes two sale-side figures from database settings: an excise amount charged on MRP for a
' named tax plan, and the split of a sold quantity into billed and free units under a
' buy-plus-free scheme. Both functions run under On Error Resume Next, so a failed lookup or
' conversion is skipped and execution carries on. The scheme function reads its mode and rounding
' flags from the current row of Mytable328 and writes its result directly into the two textboxes
' it is given.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports Ionic.Zip
Imports ICSharpCode.SharpZipLib
Imports System.Data.OleDb

Partial Module Module7
    ''' <summary>
    ''' Returns MRP times the plan's mrpexciseper percentage, or 0 when the plan is missing or its
    ''' exciseonmrp flag is not positive; e.g. MRP 250 at 12.5 gives 31.25.
    ''' </summary>
    Public Function MrpOnExciseSale(ByRef P_Tax As Object, ByRef P_Mrp As Object) As Object
        On Error Resume Next
        Dim rs As Access.Dao.Recordset, newdis As Double, qty As Object, frdis As Double, shdis As Double, Y As Integer
        MrpOnExciseSale = 0

        ' Only the first row by orderby is used, and quotes in the tax name are doubled for the
        ' SQL literal.
        rs = Db.OpenRecordset("select * from taxplan where taxname='" & Replace(P_Tax.ToString.Trim, "'", "''") & "' order by orderby", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Y = 0
        Y = rs.RecordCount
        If Y <= 0 Then Exit Function
        rs.MoveFirst()
        frdis = rs.Fields("exciseonmrp").Value
        shdis = rs.Fields("mrpexciseper").Value
        If frdis <= 0 Then Exit Function


        qty = Val(P_Mrp)
        newdis = (qty * shdis) / 100
        ' Format keeps two to four decimals, so 31.256789 becomes 31.2568.
        newdis = Format(newdis, "#######0.00##")

        MrpOnExciseSale = newdis

    End Function
    ''' <summary>
    ''' Splits P_Qty into billed and free units using a scheme written as two numbers joined by '+',
    ''' with the buy part first; e.g. 12 sold under 10+2 puts 10 in the quantity box and 2 in the
    ''' free box.
    ''' </summary>
    Public Function P_QtyScheme_Sale(ByRef asFrm As Form, ByRef P_PNo1 As Object, ByRef P_Qty As Object, ByRef P_Invdate As Object, ByRef P_PartyCode As Object, ByRef P_BATCH As Object, Optional ByRef P_QtyTextbox As Object = Nothing, Optional ByRef P_FreeTextbox As Object = Nothing) As Object

        On Error Resume Next
        Dim SS As Access.Dao.Recordset, sa
        Dim Qty As Double, Freeval As Double, Sval As Double
        Dim SQty, SFreeQty As Double, Y As Integer
        Dim newfree As Double
        Dim P_Scheme As String
        Dim SSS As Double

        If Mytable328.Fields("AutoSchemeSaleFrom").Value <> -1 Then
            Dim ss12 As Object
            Dim xx As Double, jk As Integer
            xx = P_QtyTextbox
            SSS = InStr(xx, ",")
            If SSS > 0 Then
                P_Scheme = Mid(xx, SSS + 1)
            End If
            Y = 0

            Dim QtyChartge As Integer
            If Mytable328.Fields("freecalculationinfraction").Value = True Then
                QtyChartge = 1
            Else
                QtyChartge = 0
            End If

            ' Mode 2 asks Sk_ProductScheme for the scheme; any other mode reads the scheme stored
            ' on the stock row for this product number and batch.
            If Mytable328.Fields("AutoSchemeSaleFrom").Value = 2 Then
                'from master here
                If P_Scheme = "" Then
                    ss12 = Sk_ProductScheme(P_PNo1, P_Qty, CDate(P_Invdate), QtyChartge, 1, P_PartyCode)
                Else
                    ss12 = P_Scheme
                End If

                If ss12 <> "" Then
                    jk = InStr(ss12, "+")
                    If jk > 0 Then
                        SFreeQty = Mid(ss12, 1, jk - 1)
                        SQty = Mid(ss12, jk + 1)
                    End If
                End If

                If ss12 <> 0 Then
                    Qty = ss12
                End If

            ElseIf Mytable328.Fields("AutoSchemeSaleFrom").Value <> 2 Then
                'from stock here
                Dim StockScheme As String, BuyQty As Integer, FreeQty As Integer
                If P_Scheme = "" Then
                    Dim Col As Double, scol As Object

                    Col = P_PNo1
                    scol = P_BATCH
                    SS = Nothing


                    SS = Db.OpenRecordset("select stock.scheme as SS from stock where pno1=" & Col.ToString & " and batchno='" & Replace(scol.ToString.Trim, "'", "''") & "'", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    StockScheme = SS.Fields("ss").Value
                Else
                    StockScheme = P_Scheme
                End If
                sa = Split(StockScheme, "+")
                ' Both parts must be numeric and positive, otherwise nothing is written back.
                If Not IsNumeric(sa(0)) Or Not IsNumeric(sa(1)) Then
                    Exit Function
                Else
                    BuyQty = Val(sa(0))
                    FreeQty = Val(sa(1))
                End If

                If Val(BuyQty) <= 0 Or Val(FreeQty) <= 0 Then
                    Exit Function
                End If
                ' SFreeQty ends up holding the paid share and SQty the free share, the same order
                ' the mode 2 branch gives them.
                Qty = (BuyQty / (BuyQty + FreeQty)) * P_Qty
                Freeval = P_Qty - Qty
                Freeval = Format(Freeval, "########0.0#")

                If Math.Round(Qty) <> Qty Then
                    SFreeQty = Format(Qty, "######0.00")
                Else
                    SFreeQty = Qty
                End If

                If Math.Round(Freeval) <> Freeval Then
                    SQty = Format(Freeval, "######0.00")
                Else
                    SQty = Freeval
                End If

            End If

            ' A zero on either side means no scheme applies, and the boxes are left unchanged.
            If Val(SFreeQty) = 0 Or Val(SQty) = 0 Then Exit Function

            Qty = P_Qty
            Sval = Val(SFreeQty) / (Val(SFreeQty) + Val(SQty)) * Qty
            ' With fractional free calculation the billed amount keeps up to two decimals;
            ' otherwise any fraction is rounded up, so 13 under 10+2 gives 10.83 and 2.17, or 11
            ' and 2.
            If Mytable328.Fields("freecalculationinfraction").Value = True Then
                If Int(Sval) = Sval Then
                    Freeval = Sval
                Else
                    Freeval = Format(Sval, "########0.0#")
                End If
            Else
                If Val(Sval) <> Int(Sval) Then
                    Freeval = Int(Sval) + 1
                Else
                    Freeval = Sval
                End If
            End If

            If Freeval = 0 Then Exit Function

            ' Free units are what remains of P_Qty after the billed amount, kept to two decimals.
            Qty = Format(Val(P_Qty) - Val(Freeval), "########0.0#")
            newfree = Val(Qty)
            P_QtyTextbox.Text = Val(Freeval)
            P_FreeTextbox.Text = Val(newfree)
        End If
    End Function
End Module
