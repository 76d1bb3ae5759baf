' Recomputes the money columns of sale grid rows. The first routine reads quantity, price,
' discount and tax inputs from the selected row, rounds each figure to two decimals, and writes
' amount, discount, tax, per-unit and net values back to cells 13 to 17. The second spreads a
' packed tax string across fixed column groups of a given row. Both use On Error Resume Next, so a
' failing statement is skipped rather than stopping the routine.
Option Strict Off
Option Explicit On

Partial Module pmsModSale

    Public Sub Sk_SaleDetailProdTotalForGrid(ByVal frm)
        On Error Resume Next
        'frm is the object.
        Dim i As Integer
        With frm
            If .dg.Rows.Count > 0 Then
                i = .dg.CurrentRow.Index
                Dim R6QTY As Double = 0
                Dim R6UNITPRICE As Double = 0
                Dim R6AMOUNT As Double = 0
                Dim R6VATRATE As Double = 0
                Dim R6VATAMOUNT As Double = 0
                Dim R6IFDISCOUNTRATE As Double = 0
                Dim R6IFDISCOUNTAMOUNT As Double = 0
                Dim R6TAXON As String = ""
                Dim xtaxable As Double = 0
                Dim xtaxamt As Double = 0
                Dim xnetamount As Double = 0
                Dim xinvamount As Double = 0
                Dim xsrvamt As Double = 0
                Dim xsrvrate As Double = 0
                Dim xdisamt As Double = 0
                Dim xdisrate As Double = 0
                Dim xtaxper As Double = 0

                xtaxable = Val(.dg.Rows(i).cells(4).value)
                xsrvrate = Val(.dg.Rows(i).cells(5).value)
                R6UNITPRICE = Val(.dg.Rows(i).cells(6).value)
                R6QTY = Val(.dg.Rows(i).cells(7).value)
                xtaxper = Val(.dg.Rows(i).cells(8).value)

                R6IFDISCOUNTRATE = Val(.dg.Rows(i).cells(9).value)

                xdisamt = Val(.dg.Rows(i).cells(10).value)

                R6TAXON = .dg.Rows(i).cells(11).value

                ' Assigning a Format string back to a Double works under Option Strict Off and
                ' rounds each figure to two decimals before later steps use it.
                R6AMOUNT = R6QTY * R6UNITPRICE

                R6AMOUNT = Format(R6AMOUNT, "########0.00")

                ' The discount is a percentage of the amount plus the flat amount from cell 10.
                ' Example: qty 2 at 50 gives 100; rate 10 gives 10; plus a flat 5 gives 15.
                If (R6IFDISCOUNTRATE > 0) And (R6AMOUNT > 0) Then
                    xsrvamt = R6AMOUNT * R6IFDISCOUNTRATE / 100
                    xsrvamt = Format(xsrvamt, "########0.00")
                End If

                xsrvamt = xsrvamt + xdisamt

                xsrvamt = Format(xsrvamt, "########0.00")

                ' Tax is only computed when the tax-basis cell is non-blank. The rounded discount
                ' is passed along with the row's inputs.
                If Trim(R6TAXON) <> "" Then
                    xtaxamt = pmsCommon.sk_CalTaxAmt(R6TAXON, R6QTY, R6UNITPRICE, xtaxable, xtaxper, xsrvamt, 0, 0, 0, 0, "")
                Else
                    xtaxamt = 0
                End If
                xtaxamt = Format(xtaxamt, "########0.00")

                ' Example: 100 + 8.50 tax − 15 discount gives a net of 93.50.
                xnetamount = R6AMOUNT + xtaxamt - xsrvamt

                xnetamount = Format(xnetamount, "########0.00")
                If (xnetamount + R6QTY) = 0 Then
                    xinvamount = 0
                Else
                    ' Per-unit invoice amount; 93.50 / 2 gives 46.75.
                    xinvamount = xnetamount / R6QTY
                End If
                xinvamount = Format(xinvamount, "########0.00")


                .dg.Rows(i).cells(13).value = Format(R6AMOUNT, "########0.00")
                .dg.Rows(i).cells(14).value = Format(xsrvamt, "########0.00")

                .dg.Rows(i).cells(15).value = Format(xtaxamt, "########0.00")

                .dg.Rows(i).cells(16).value = Format(Val(xinvamount), "########0.00")
                .dg.Rows(i).cells(17).value = Format(Val(xnetamount), "########0.00")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each "|PMS|"-separated entry holds three numbers and a tax type in field 3, separated by
    ''' ";".
    ''' </summary>
    Public Sub TaxBiFurcation(ByVal OBJ As Object, ByVal cgsttax As String, ByVal n As Integer)
        On Error Resume Next
        Dim ABC() As String
        Dim TaxParts() As String
        Dim I As Integer
        If cgsttax = "" Then Exit Sub
        ABC = Split(cgsttax, "|PMS|")
        ' Clearing columns 21 to 35 first keeps values from an earlier call out of the row.
        For I = 21 To 35
            OBJ.set_TextMatrix(n, I, "")
        Next
        For I = 0 To ABC.Length - 1
            TaxParts = Split(ABC(I), ";")
            Dim Col As Integer
            ' Each type owns three consecutive columns starting at 21, 24, 27, 30 or 33.
            ' Unrecognised types are written to the CGST columns.
            If TaxParts(3) = "CGST" Then
                Col = 21
            ElseIf TaxParts(3) = "SGST" Then
                Col = 24
            ElseIf TaxParts(3) = "IGST" Then
                Col = 27
            ElseIf TaxParts(3) = "CESS" Then
                Col = 30
            ElseIf TaxParts(3) = "OTHER" Then
                Col = 33
            Else
                Col = 21
            End If
            OBJ.set_TextMatrix(n, Col, Format(Val(TaxParts(0)), "########0.00"))
            OBJ.set_TextMatrix(n, Col + 1, Format(Val(TaxParts(1)), "########0.00"))
            OBJ.set_TextMatrix(n, Col + 2, Format(Val(TaxParts(2)), "########0.00"))
        Next
    End Sub

End Module
