Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module SK_ModMultiVoucher

    ''' <summary>
    ''' Party code (grid column 4) of the first DR line (P_Side 1) or CR line (any other value) of
    ''' the voucher grid, the party whose bills the adjustment lists; 0 when there is none.
    ''' </summary>
    Public Function SK_GetAdjPcode(ByVal frmMjrl As SK_FrmMultiVoucher, ByVal P_Side As Integer) As Integer
        On Error Resume Next
        Dim Side As String = IIf(P_Side = 1, "DR", "CR")
        Dim I As Integer
        For I = 1 To frmMjrl.MSHFlexGrid1.Rows - 1
            If UCase(Trim(frmMjrl.MSHFlexGrid1.TextMatrix(I, 0))) = Side And Val(frmMjrl.MSHFlexGrid1.TextMatrix(I, 4)) > 0 Then
                Return Val(frmMjrl.MSHFlexGrid1.TextMatrix(I, 4))
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The advance payment (GST on advance) step of a multi voucher, as the payment voucher's
    ''' jkCheckAdvancePayment: the supply state comes from the first CR party found, the amount is
    ''' the CR total, and the detail dialog opens when its amount changed or jkReadonly is 1. False
    ''' when the dialog was rejected (status "1") or gave no tax.
    ''' </summary>
    Public Function jkCheckAdvancePaymentMj(ByVal frmMjrl As SK_FrmMultiVoucher, ByVal frmAdv As frmMoneyDetail, Optional ByVal jkReadonly As Integer = 0) As Boolean
        On Error Resume Next
        If frmMjrl.cbAdvancePayment.CheckState = CheckState.Unchecked Then Return True
        Dim bPartyStatCode As String = ""
        Dim i As Integer
        frmAdv.Tag = jkReadonly
        For i = 0 To frmMjrl.MSHFlexGrid1.Rows - 1
            If UCase(Trim(frmMjrl.MSHFlexGrid1.TextMatrix(i, 0))) = "CR" Then
                Mytable3.Index = "party2"
                Mytable3.Seek("=", LTrim(RTrim(frmMjrl.MSHFlexGrid1.TextMatrix(i, 1))))
                If Mytable3.NoMatch = False Then
                    bPartyStatCode = Val(Mytable3.Fields("statecode").Value.ToString())
                    If Mytable3.Fields("accounttype").Value = 1 Then
                        frmAdv.txtSupplyStateCode.Text = Mytable3.Fields("statecode").Value
                        frmAdv.txtSupplyState.Text = Mytable3.Fields("state").Value
                        If Mytable3.Fields("statecode").Value <> Mytable1000.Fields("statecode").Value Then
                            frmAdv.cbInterState.Checked = True
                            frmAdv.cbInterState.Enabled = False
                            If frmAdv.txtSupplyState.Text <> "" Then frmAdv.txtSupplyState.ReadOnly = True
                        Else
                            frmAdv.cbInterState.Checked = False
                            frmAdv.txtSupplyState.ReadOnly = False
                        End If
                    End If
                    Exit For
                End If
            End If
        Next
        frmAdv.lblPartyStateCode.Text = bPartyStatCode
        frmAdv.txtAmount.Text = frmMjrl.Label20.Text
        frmAdv.lblInvType.Text = "MJRL"
        If frmMjrl.Command3.Text = "&Accept" Or frmAdv.cbInterState.Checked = False Then
            frmAdv.Frame1.Visible = False
            frmAdv.Frame2.Top = VB6.TwipsToPixelsY(360)
        Else
            frmAdv.Frame1.Visible = True
            frmAdv.Frame2.Top = VB6.TwipsToPixelsY(1260)
        End If
        If LTrim(RTrim(frmAdv.txtTaxPlan.Text)) = "" Then
            Dim tbl As System.Data.DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='GSTADVTAX_MRT' ", False, 0, False)
            If tbl.Length > 0 Then
                If tbl(0).Item("Fieldvalue1") > 0 Then
                    frmAdv.txtTaxPlan.Text = If(frmAdv.cbInterState.Checked, tbl(0).Item("FiledUsedName"), tbl(0).Item("FiledValue2"))
                End If
            End If
        End If
        If Val(frmAdv.txtadvpmt.Text) <> Val(frmAdv.txtAmount.Text) Or jkReadonly = 1 Then frmAdv.ShowDialog()
        Return Not (frmAdv.lblStatus.Text = "1" Or Val(frmAdv.txtTaxAmount.Text) = 0)
    End Function

End Module
