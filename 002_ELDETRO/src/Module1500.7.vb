' Computes a purchase total on a Form21 screen from its text boxes: adds three amounts less a
' fourth, subtracts a percentage amount, adds two more, then rounds by the "RoundedValuepur"
' setting, writing results to Text10, Text46 and Text14.
Imports PMSWNET.KbModCommonForAll
Partial Module Module1500
    Public Sub PurchaseChaCalcTotal1(ByRef myform As Form21)
        ' Val returns 0 for blank or non-numeric text, so empty boxes count as zero; any other
        ' error is skipped.
        On Error Resume Next
        Dim b, c, e, f As Double
        f = CDbl(Val(myform.Text12.Text)) + CDbl(Val(myform.Text42.Text)) + CDbl(Val(myform.Text63.Text)) - CDbl(Val(myform.Text43.Text))
        e = CDbl(Val(myform.Text45.Text))
        ' Percentage of Text45 at the rate in Text15, e.g. 200 at 5 gives 10.
        c = (e) * CDbl(Val(myform.Text15.Text)) / 100
        myform.Text10.Text = Format(c, "########0.00")
        b = (f) - c
        b = b + CDbl(Val(myform.Text25.Text)) + CDbl(Val(myform.Text44.Text))

        ' Mode 0 keeps Text46 as typed and adds it to the rounded total; other modes overwrite
        ' Text46 with rounded minus unrounded.
        If (GetParameterDataTable("RoundedValuepur", False, 0) = 0 And Val(myform.Text46.Text) = 0) Then
            myform.Text14.Text = Format(RoundT(b, ("RoundedValuePur")) + Val(myform.Text46.Text), "########0.00")
        ElseIf (GetParameterDataTable("RoundedValuepur", False, 0) = 1) Then
            myform.Text46.Text = Format(RoundT(b, ("RoundedValuePur")) - b, "########0.00")
            myform.Text14.Text = Format(RoundT(b, ("RoundedValuePur")), "########0.00")

        ElseIf (GetParameterDataTable("RoundedValuepur", False, 0) = 2) Then
            myform.Text46.Text = Format(RoundT(b, ("RoundedValuePur")) - b, "########0.00")
            myform.Text14.Text = Format(RoundT(b, ("RoundedValuePur")), "########0.00")
        ElseIf (GetParameterDataTable("RoundedValuepur", False, 0) = 0 And Val(myform.Text46.Text) <> 0) Then
            myform.Text14.Text = Format(RoundT(b, ("RoundedValuePur")) + Val(myform.Text46.Text), "########0.00")
        Else
            myform.Text46.Text = Format(RoundT(b, ("RoundedValuePur")) - b, "########0.00")
            myform.Text14.Text = Format(RoundT(b, ("RoundedValuePur")), "########0.00")
        End If
    End Sub

End Module
