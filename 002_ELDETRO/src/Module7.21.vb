' Computes a margin percentage for the whole bill shown in the form's grid. For each row it
' compares an effective per-unit figure with the stock table's netrate for the same product code
' and batch. It adds these into running totals and returns the margin as a two-decimal value, or
' zero when the totals are not positive.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Vbe.Interop
Imports ADODB

Partial Module Module7
    Public Function MarginOnBillShortAlert(ByRef asFrm As Object)
        ' A failing statement, such as reading a missing stock row, is skipped and execution
        ' continues with the next one.
        On Error Resume Next

        pms.Mytable8.Index = "product1"

        Dim StkM As Double
        Dim PBasic2, PExtra2, PAdd16, PAdd26, PNf1, PNf2, PAvgNorm, PAvgNet, PNAv As Double
        Dim PMrp, PPack, PCic, PNetAmt, PNetRate, PFr, PScheme, PAdd1, PAdd2, PIcQty As Double
        Dim Pc, Pn, Pn2, Ic, Pb As Double
        Dim PPBasic, Ipr, Pfree, PAmt As Double
        Dim PBatch As String
        Dim tx1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim N As Object, I As Object
        Dim Y1, Y2, Y3, Y4, Y5, Y6 As Double
        Dim Bt, Bm As Integer
        Dim pkey As String

        Dim Lc As Integer
        Dim Ldm As Double


        Lc = asFrm.ListGrid.Rows


        ' An empty grid returns before any query runs, so the return value is never assigned.
        If Lc <= 0 Then

            MsgBox("First Prepare The Bill")
            Exit Function
        End If


        Bt = 0
        Bm = 1


        Y5 = 0
        Y4 = 0
        Y3 = 0
        Y2 = 0


        Y6 = 0

        Y1 = 0


        Do While Bt < Lc


            I = Val(asFrm.ListGrid.TextMatrix(Bt, 23))  'pcode

            N = (asFrm.ListGrid.TextMatrix(Bt, 1)).ToString.Trim

            ' Single quotes in the batch text are doubled so the SQL literal stays intact.
            tx1 = pms.Db.OpenRecordset("select netrate from stock where (pno1=" & I.ToString.Trim & " and batchno='" & Replace(N, "'", "''") & "')", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            PBatch = Val(asFrm.ListGrid.TextMatrix(Bt, 3))   'qty
            Pn = Val(asFrm.ListGrid.TextMatrix(Bt, 4)) 'Rate
            Pn2 = Val(asFrm.ListGrid.TextMatrix(Bt, 5)) 'cess
            Y1 = Val(asFrm.ListGrid.TextMatrix(Bt, 27)) 'mrp

            PAmt = PBatch * Pn

            PIcQty = Val(asFrm.ListGrid.TextMatrix(Bt, 7))

            StkM = Val(asFrm.ListGrid.TextMatrix(Bt, 14))


            ' A nonzero column 7 acts as a percentage of the line amount minus MRP; for example,
            ' amount 500, MRP 100 and column 7 of 5 give 20.00.
            If PIcQty <> 0 Then
                PAvgNorm = Format((PAmt - Y1) * PIcQty / 100, "########0.00")
            Else
                PNf1 = 0
                PAvgNorm = PNf1
            End If


            If ((Val(asFrm.ListGrid.TextMatrix(Bt, 13))) <> 0) Or (Val(asFrm.ListGrid.TextMatrix(Bt, 25)) <> 0) Then
                PAvgNorm = Format(PAvgNorm + Val(asFrm.ListGrid.TextMatrix(Bt, 13)) + Val(asFrm.ListGrid.TextMatrix(Bt, 25)), "########0.00")

            End If


            PNf2 = 0
            PNf2 = Val(asFrm.ListGrid.TextMatrix(Bt, 16))
            ' Line amount plus column 16, minus that deduction, divided by rate plus cess.
            PAvgNet = ((PAmt + PNf2 - PAvgNorm) / (Pn + Pn2))
            PCic = PAvgNet
            PCic = Val(PCic)

            ' Both totals are weighted by rate plus cess, with Y3 holding effective minus netrate.
            Y5 = Y5 + ((Pn + Pn2) * tx1.Fields("netrate").Value)

            Y4 = Y4 + ((Pn + Pn2) * PCic)
            Y3 = Y3 + PCic * (Pn + Pn2) - (tx1.Fields("netrate").Value * (Pn + Pn2))

            Ic = 0

            Ic = ((PCic * (Pn + Pn2)) - (tx1.Fields("netrate").Value * (Pn + Pn2))) / (tx1.Fields("netrate").Value * (Pn + Pn2)) * 100

            Y6 = Y6 + Ic

            Bm = Bm + 1

            Bt = Bt + 1

        Loop


        Bm = Bm + 1

        Y5 = Format(Y5, "########0.00")
        Y4 = Format(Y4, "########0.00")
        Y3 = Format(Y3, "########0.00")

        ' For example, rate 10, cess 2, netrate 8 and effective 11 give Y5 96 and Y3 36, which
        ' returns 37.50.
        If Val(Y3) + Val(Y5) > 0 Then

            Y6 = Format(Val(Y3) / Val(Y5) * 100, "#######0.00")

        Else
            Y6 = 0
        End If

        MarginOnBillShortAlert = Y6

    End Function
End Module
