' Handles keys typed in the sale invoice-number box Text5. Escape and Space check or reserve the
' number against the sale table and then reload the form for that invoice, while Enter passes on
' to KeyF. Keypresses are filtered so the number stays uppercase and free of quote, comma and dot
' characters. Both handlers reload in the same order: clear the form, clear frmSaleF5, clear the
' distribution controls, then let DistributionEditRead fill them for Text5.Text.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports PMSWNET.Sk_ModExtraReport_2
Imports PMSWNET.sk_FormColor
Imports PMSWNET.sk_Mantra
Imports PMSWNET.sk_RptLineControl
Imports PMSWNET.SK_DefaultCompDB
Imports PMSWNET.sk_RecycleBin
Imports PMSWNET.sk_SearchObj
Imports PMSWNET.Sk_DownloadVer3
Imports PMSWNET.SK_RptPdfFiles
Imports PMSWNET.Sk_lsrb_mod
Imports DateFormatDll.Module1
Imports PMSWNET.SK_ItemMerge
Imports Newtonsoft.Json
Imports System.Drawing.Printing

Partial Class Form3
    Inherits System.Windows.Forms.Form

    Private Sub Text5_KeyDown(eventSender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        ' Because of On Error Resume Next, a failing call is skipped and the handler carries on,
        ' so a failed lookup does not stop the focus changes that follow.
        On Error Resume Next
        AccessibleDescription = ""
        Dim ValData, TransType, StrSql, SearchVal, TRSale, ColName As Object
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then

            If Trim(Text5.Text) = "" Then
                MsgBox("Sorry! Invoice No is required!" & Chr(13) & "Please Press Insert button to get the Invoice No!", MsgBoxStyle.Critical, "Invalid Inv No")
                Text5.Focus()
                Exit Sub
            End If

            ' When the number cannot be created, the check fills TransType with what reserves it,
            ' and the message then shows that value.
            If Not Sk_MultiStrNoCreatableDAO(Text5, "invno", "", "sale", pms.Db, TransType, "", Me.Handle.ToInt32()) Then
                MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & TransType & " ???", MsgBoxStyle.Information)
                Text5.Focus()
            Else
                Dim retVal As Object
                retVal = SK_SavemultiStrSnoDAO(Text5, "invno", "sale", pms.Db, Me.Handle.ToInt32())
                ' A False result from saving treats the number as an existing invoice: the form is
                ' cleared and reloaded from it, and focus goes to the product box. Otherwise a new
                ' invoice continues at the party box.
                If retVal = False Then
                    DistributionClear(Me)
                    Rk_ReturnClear(frmSaleF5)
                    Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                    DistributionEditRead(Me, Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
                    TextPrd.Focus()
                Else
                    TextParty.Focus()
                End If
            End If
        End If

        ' Ctrl+D stores the active control in TempCtrl before fetching payment details for this
        ' invoice number under SALE.
        If e.KeyCode = Keys.D And e.Control = True Then
            TempCtrl = ActiveControl
            ValData = Sk_GetBillPaymentDetail(Text5.Text, "SALE")
        End If
    End Sub
    Private Sub Text5_KeyPress(eventSender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        ' Dot (46) is dropped outright.
        If Asc(e.KeyChar) = 46 Then
            e.Handled = True
        End If
        ' Lowercase a to z is shifted down by 32 to uppercase, for example 'a' (97) becomes 'A'
        ' (65).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        ' Double quote, apostrophe, comma and backtick are replaced by Chr(0).
        If Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 44 Or Asc(e.KeyChar) = 96 Then
            e.KeyChar = Chr(0)
        End If
        If Asc(e.KeyChar) = 13 Then
            If Trim(Text5.Text) = "" Then
                MsgBox("Sorry! Invoice No is required!" & Chr(13) & "Please Press Insert button to get the Invoice No!", MsgBoxStyle.Critical, "Invalid Inv No")
                Text5.Focus()
                Exit Sub
            End If
            KeyF(e)
        End If

        ' Space is blanked rather than typed. It reserves and saves a number only when Check2 is
        ' ticked and LockInvNo equals 3, after which the form is cleared, the party name emptied
        ' and the invoice reloaded.
        If Asc(e.KeyChar) = 32 Then
            e.KeyChar = String.Empty
            If Check2.CheckState = CheckState.Checked And pms.Mytable328.Fields("LockInvNo").Value = 3 Then
                SK_CheckMultiStrSnoDAOForSale(Text5, Text78, "invno", "", "sale", pms.Db, Me.Handle.ToInt32())
                SK_SavemultiStrSnoDAO(Text5, "invno", "sale", pms.Db, Me.Handle.ToInt32())
                DistributionClear(Me)
                Rk_ReturnClear(frmSaleF5)
                Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                TextParty.Text = ""
                DistributionEditRead(Me, Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
            End If
        End If
    End Sub
End Class
