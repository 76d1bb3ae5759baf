' Recomputes the invoice summary boxes on a form from its ListGrid rows: a row count, several
' column sums, a subtotal built from per-row products, an amount from three text boxes, and, when
' txtCommon(0) is visible, a tax total split out of column 43.
Partial Module Module7

    Public Sub asCalculateSaleListGrid(ByRef myform)
        ' Any failing step is skipped and later boxes still update.
        On Error Resume Next
        Dim J As Integer
        Dim lineTotal As Double
        Dim SubTotal As Double
        Dim otherTAxes As Double
        Dim TotalTax As Double
        myform.Text20.Text = asCountValidRowForInvoice(myform.ListGrid)
        myform.Text12.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 8), "########0.00")
        myform.Text40.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 16), "########0.00")


        ' Each sum is rounded to two decimals before adding, so Text4 matches the two rounded
        ' figures.
        lineTotal = Val(Format(asSumColumnValueForInvoice(myform.ListGrid, 26), "########0.00"))
        otherTAxes = Val(Format(asSumColumnValueForInvoice(myform.ListGrid, 14), "########0.00"))

        myform.Text4.Text = Format(lineTotal + otherTAxes, "########0.00")

        For J = 0 To myform.ListGrid.rows - 1
            ' Rows with a blank first column are skipped; columns 27 = 2.5 and 4 = 4 add 10.
            If Trim(myform.ListGrid.TextMatrix(J, 0)) <> "" Then
                SubTotal = SubTotal + Val(myform.ListGrid.TextMatrix(J, 27)) * Val(myform.ListGrid.TextMatrix(J, 4))
            End If
        Next

        myform.Text79.Text = Format(SubTotal, "#######0.00")

        Dim totinclorExc As Double
        Dim totamount As Double
        totinclorExc = 0.0
        totamount = 0.0
        totinclorExc = Val(myform.Text23.Text) + Val(myform.Text19.Text)

        ' For example, 3 * (10 + 5) gives 45.00.
        totamount = Val(myform.txtCommon(0).Text) * totinclorExc
        myform.txtCommon(1).Text = Format(totamount, "#######0.00")

        TotalTax = 0
        ' When hidden, txtCommon(3) keeps its previous text.
        If myform.txtCommon(0).Visible = True Then
            For J = 0 To myform.ListGrid.rows - 1
                If Trim(myform.ListGrid.TextMatrix(J, 43)) <> "" Then

                    Dim Brkpt() As String
                    ' Only the part after the first colon is added, so "VAT:12.5" adds 12.5; a
                    ' value with no colon fails here and adds nothing.
                    Brkpt = Split(myform.ListGrid.TextMatrix(J, 43), ":")
                    TotalTax = TotalTax + Val(Brkpt(1))
                End If
            Next
            myform.txtCommon(3).Text = Format(TotalTax, "########0.00")
        End If


    End Sub


End Module
