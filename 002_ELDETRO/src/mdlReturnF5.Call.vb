Option Strict Off
Option Explicit On

Partial Module mdlReturnF5

    ''' <summary>
    ''' F5 of a sale or transfer-out entry: shows its return window (frmSaleF5 / frmToutF5) for the
    ''' invoice and gives back the total net amount of the return lines, which the invoice takes
    ''' off its bill. The window keeps its lines while the same invoice is being entered; for
    ''' another invoice it is cleared and the invoice's saved returns are read in first.
    ''' </summary>
    Public Function PmsCallReturnF5(ByVal callerForm As Form, ByVal frmReturnForm As PmsfrmSaleReturn, ByVal InvNo As String, ByVal PartyCode As Long,
                                    ByVal InvType As String, ByVal InvoiceType As String, ByVal PartyName As String, ByVal CaptionCheck As String,
                                    ByVal EntryDate As String, ByVal BillSeries As String, ByVal StateCode As String) As Double
        If frmReturnForm Is Nothing OrElse frmReturnForm.IsDisposed Then Return 0
        If frmReturnForm.LblInvNo.Text <> InvNo OrElse frmReturnForm.LblCallerForm.Text <> InvType Then
            Rk_ReturnClear(frmReturnForm)
        End If
        If frmReturnForm.Grid2.Rows.Count = 0 Then
            Rk_ReturnRead(InvNo, InvType, frmReturnForm, PartyCode, InvoiceType, PartyName, CaptionCheck)
        Else
            ' Lines already taken stay; the party and mode are those of the invoice now.
            frmReturnForm.LblPartyCode.Text = PartyCode.ToString
            frmReturnForm.LblInvoiceType.Text = InvoiceType
            frmReturnForm.LblPartyName.Text = PartyName
            frmReturnForm.LblCaptoinCheck.Text = CaptionCheck
        End If

        frmReturnForm.ShowDialog(callerForm)

        Dim total As Double = 0
        For Each row As DataGridViewRow In frmReturnForm.Grid2.Rows
            If Not row.IsNewRow Then total += Val(CStr(row.Cells(16).Value))
        Next
        Return total
    End Function

End Module
