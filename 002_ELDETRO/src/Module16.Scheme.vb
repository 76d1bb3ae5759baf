Option Strict Off
Option Explicit On
Partial Module Module16

    ''' <summary>
    ''' The credit-note side of the sale's scheme calculation. A "buy+free" scheme in Text11 brings
    ''' the rate in Text10 down to the billed share, e.g. rate 12 with "10+2" gives 12*10/12 = 10.
    ''' txtOrgRate keeps the rate as entered, so a repeated call splits that rate again and an
    ''' emptied scheme puts it back. A scheme missing either part is cleared. The line is then
    ''' recalculated; with StopOnObj, focus goes on to the discount (or back to a zero quantity).
    ''' </summary>
    Public Sub rKCheckAndCalculateScheme(ByVal frmCrd As Form12, Optional ByVal StopOnObj As Boolean = True)
        On Error Resume Next
        Dim strSch As String = frmCrd.Text11.Text
        Dim instr1 As Integer, B1Qty As Double = 0, F1Qty As Double = 0, Rate As Double, CRate As Double

        If Val(frmCrd.txtOrgRate.Text) <> 0 Then
            frmCrd.Text10.Text = frmCrd.txtOrgRate.Text
            frmCrd.Text10.Tag = frmCrd.Text10.Text
            frmCrd.txtOrgRate.Text = ""
        End If
        If strSch = "" Then
            If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then MrpSchemeCal(frmCrd.Text50.Text, strSch, frmCrd.Text21, frmCrd.Text39, Val(frmCrd.Text26.Text))
            Call CreditCalAdd(frmCrd)
            Exit Sub
        End If

        ' Without a "+" the Mid below fails and B1Qty stays 0, so the scheme is cleared.
        instr1 = InStr(strSch, "+")
        B1Qty = Val(Mid(strSch, 1, instr1 - 1))
        F1Qty = Val(Mid(strSch, instr1 + 1))
        Rate = Val(frmCrd.Text10.Text)
        If B1Qty > 0 And F1Qty > 0 Then
            CRate = (B1Qty * Rate) / (B1Qty + F1Qty)
            If CRate > 0 Then
                frmCrd.Text10.Text = CRate
                frmCrd.Text10.Text = DecimalUpto24(frmCrd.Text10)
                frmCrd.Text10.Tag = frmCrd.Text10.Text
                frmCrd.txtOrgRate.Text = DecimalUpto24Num(Rate)
            End If
            frmCrd.Text11.Text = B1Qty.ToString.Trim & "+" & F1Qty.ToString.Trim
        Else
            frmCrd.Text11.Text = ""
        End If
        Call CreditCalAdd(frmCrd)

        If StopOnObj = True And frmCrd.Text11.Text <> "" Then
            If Val(frmCrd.Text3.Text) = 0 Then
                frmCrd.Text3.Focus()
            Else
                frmCrd.Text14.Focus()
            End If
        End If
        If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then MrpSchemeCal(frmCrd.Text50.Text, frmCrd.Text11.Text, frmCrd.Text21, frmCrd.Text39, Val(frmCrd.Text26.Text))
    End Sub

End Module
