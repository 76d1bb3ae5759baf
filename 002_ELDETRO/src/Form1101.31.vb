' Two routines of the transfer-out form. The first copies the finished entry's header, party,
' transport and grid lines into shared sms fields and passes them to the SMS and mail senders,
' when either channel is enabled. The second splits an "a+b" scheme typed in Text42 out of the
' quantity in Text8, keeps the entered quantity in Text41 and recalculates totals through
' TransferOutCalTotal. Both run under On Error Resume Next, so a failing statement is skipped and
' the routine goes on with whatever values are already set.
Imports Newtonsoft.Json.Linq
Imports System.Math
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports pms = pmsCommonNet4v2.pmsCommon
Imports ADODB
Imports DateFormatDll
Imports PmsGstDllMsgbox
Imports zxingnet4v2
Imports Newtonsoft.Json

Imports KbModCommonForAll
Imports KbModMultiDisc
Imports KbModTeleCaller
Imports ELDETRO.SK_ModAdjustBill
Imports ELDETRO.PMSModAccounts
Imports ELDETRO.SK_DealsCodes
Imports pmsMarqueeNet4v2.pmsMarqueeNet
Imports pmsCommonNet4v2.pmsCommon
Imports pmsmailsmstram
Imports ELDETRO.Module1105
Imports ELDETRO.Form1149
Imports pms_WebApi_V2
Imports ELDETRO.Form1198

Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    'SMS AND MAIL


    Private Function asPrepairSMSForTOUT()
        ' Errors are swallowed here, so a bad date or a failed query leaves the affected fields at
        ' their earlier values instead of stopping the send.
        On Error Resume Next

        ' The routine exits only when both SMS and mail are off; either one alone is enough to
        ' continue.
        If asMdlXML.UseSMS = False Then
            If asMdlXML.UseMAIL = False Then
                Exit Function
            End If
        End If
        Dim smsBalance As String = String.Empty
        Dim smsPaidAmount As Double
        Dim smsEntryMode As String = String.Empty
        Dim smsPaymentDetails As String = String.Empty

        ' The accept button's caption tells a new entry from an edit of an existing one.
        If Command2.Text = "&Accept" Then
            smsEntryMode = "Entry"
        Else
            smsEntryMode = "Modify"
        End If

        smsEntryName = "TOUT"
        smsInvNo = Text5.Text
        ' This takes the first six characters and the last two, so a dd/MM/yyyy entry date becomes
        ' dd/MM/yy.
        smsInvDate = Strings.Left(Text6.Text, 6) & Strings.Right(Text6.Text, 2)
        smsInvTime = txtTime.Text
        smsPartyName = Trim(Strings.Left(TextParty.Text, 20))
        smsPartyCode = Val(Cutting(TextParty))
        smsNOItem = Val(Text20.Text)
        smsGross = Val(Text14.Text)
        smsAmount = Val(Text12.Text)
        smsTaxAmt = Val(Text40.Text)
        smsDiscAmount = Val(Text4.Text)
        smsCashCredit = Combo9.Text
        SmsProductName = TextPrd.Text
        SmsRemarks = Text37.Text
        smsPaidAmt = smsPaidAmount


        ' smsPaidAmount is never assigned, so it stays 0. Any non-zero gross therefore becomes the
        ' balance. A zero gross leaves smsBalanceAmt at its earlier value.
        If smsPaidAmount <> smsGross Then
            smsBalanceAmt = smsGross - smsPaidAmount
        End If

        Dim PinvSeries As String = String.Empty

        PinvSeries = ""
        If cmbSeriesName.Visible = True Then
            PinvSeries = cmbSeriesName.Text
        End If

        Dim posIschemeChange As Short = 0
        smsPartyCode = Val(Cutting(TextParty))

        Dim pdtSMSPartyBalTillDate As Date = Format(CDate(Text6.Text), "dd/MM/yyyy")           'Ledger balance till the selected date
        smsLrNo = Trim(pmsFrmTransferoutObjectControls.Text26.Text)
        ' An empty masked date box reads as "/ /" once its spaces are removed, and that case gives
        ' a blank LR date.
        If Trim(Replace((pmsFrmTransferoutObjectControls.Text30.Text), " ", "")) = "/ /" Then
            smsLrDate = ""
        Else
            smsLrDate = Format(pmsFrmTransferoutObjectControls.Text30.Text, "dd/MM/yyyy")
        End If
        smsTrans = Trim(pmsFrmTransferoutObjectControls.Text29.Text)
        smsCases = Val(pmsFrmTransferoutObjectControls.Text25.Text)

        Dim rsparty As New ADODB.Recordset
        Dim strsql As String = String.Empty
        ' The party balance is computed only if some Transfer Out template uses the
        ' <PARTYCURRENTBAL> placeholder, which avoids a ledger lookup on every save.
        strsql = "select * from mailsmssetting where smsformname='Transfer Out' and smsmessagetext like '%<PARTYCURRENTBAL>%'"
        rsparty.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
        If rsparty.RecordCount > 0 Then

            ' When ShowCurrentBal is -1 or 1, the balance text already shown on the form is
            ' reused. Otherwise it is recomputed from the ledger up to the day after the entry
            ' date.
            If GetParameterDataTable("ShowCurrentBal", False, 0) = -1 Or GetParameterDataTable("ShowCurrentBal", False, 0) = 1 Then
                smsPaymentDetails = Label3(7).Text
            Else
                smsBalance = ReturnBalance(smsPartyCode, CDate(pdtSMSPartyBalTillDate.Date.AddDays(1)), 1, 1, Nothing, Nothing)
                ' A positive balance is labelled Dr. A zero or negative one is negated and
                ' labelled Cr., so -250 becomes "250.00 Cr.".
                If smsBalance > 0 Then
                    smsPaymentDetails = Format(CStr(smsBalance), "########0.00") + " " + "Dr."
                ElseIf smsBalance <= 0 Then
                    smsPaymentDetails = Format(smsBalance * (-1), "########0.00") + " " + "Cr."
                End If
            End If
            ' On credit entries this entry's gross is applied to the balance. Val reads only the
            ' leading number, so "250.00 Cr." with a gross of 100 gives 150. The result is a bare
            ' number with no Dr./Cr. suffix.
            If Combo9.Text.ToUpper = "CREDIT" Then
                If smsPaymentDetails.Contains("Cr.") Then
                    smsPaymentDetails = Val(smsPaymentDetails) - Val(smsGross)
                Else
                    smsPaymentDetails = Val(smsPaymentDetails) + Val(smsGross)
                End If
            End If
        End If
        rsparty.Close()

        ' These fields are shared, so they are cleared before rebuilding. Otherwise the loop would
        ' append to text left over from a previous send.
        SmsProductName = ""
        SmsProductNameQty = ""
        SmsProductNameQtyFree = ""
        SmsProductTotalQTY = ""
        SmsProductQtyFreeRpl = ""

        ' Grid column 0 holds the product name and columns 4, 5 and 6 hold quantities. Each loop
        ' builds a " \ "-separated list in a different format. For example, a row with name A and
        ' quantities 10, 2 and 1 adds "A-10-2-1" to the last list.
        For i As Integer = 0 To ListGrid.Rows - 1
            If SmsProductName.Trim = "" Then
                SmsProductName = ListGrid.get_TextMatrix(i, 0)
            Else
                SmsProductName = SmsProductName & " \ " & ListGrid.get_TextMatrix(i, 0)
            End If

            If SmsProductNameQty.Trim = "" Then
                SmsProductNameQty = ListGrid.get_TextMatrix(i, 0) & "-" & ListGrid.get_TextMatrix(i, 4)
            Else
                SmsProductNameQty = SmsProductNameQty & " \ " & ListGrid.get_TextMatrix(i, 0) & "-" & ListGrid.get_TextMatrix(i, 4)
            End If
            If SmsProductNameQtyFree.Trim = "" Then
                SmsProductNameQtyFree = ListGrid.get_TextMatrix(i, 0) & "-" & ListGrid.get_TextMatrix(i, 4) & "-" & ListGrid.get_TextMatrix(i, 5)
            Else
                SmsProductNameQtyFree = SmsProductNameQtyFree & " \ " & ListGrid.get_TextMatrix(i, 0) & "-" & ListGrid.get_TextMatrix(i, 4) & "-" & ListGrid.get_TextMatrix(i, 5)
            End If
            Dim qty As Double
            ' The total counts all three quantity columns, so the same row adds "A-13" to
            ' SmsProductTotalQTY.
            qty = Val(ListGrid.get_TextMatrix(i, 4)) + Val(ListGrid.get_TextMatrix(i, 5)) + Val(ListGrid.get_TextMatrix(i, 6))

            If SmsProductTotalQTY.Trim = "" Then
                SmsProductTotalQTY = ListGrid.get_TextMatrix(i, 0) & "-" & qty
            Else
                SmsProductTotalQTY = SmsProductTotalQTY & " \ " & ListGrid.get_TextMatrix(i, 0) & "-" & qty
            End If

            If SmsProductQtyFreeRpl.Trim = "" Then
                SmsProductQtyFreeRpl = ListGrid.get_TextMatrix(i, 0) & "-" & ListGrid.get_TextMatrix(i, 4) & "-" & ListGrid.get_TextMatrix(i, 5) & "-" & ListGrid.get_TextMatrix(i, 6)
            Else
                SmsProductQtyFreeRpl = SmsProductQtyFreeRpl & " \ " & ListGrid.get_TextMatrix(i, 0) & "-" & ListGrid.get_TextMatrix(i, 4) & "-" & ListGrid.get_TextMatrix(i, 5) & "-" & ListGrid.get_TextMatrix(i, 6)
            End If
        Next


        ' The SMS sender receives the payment/balance text and the product lists. The mail sender
        ' below receives neither and is passed "Product" instead.
        If asMdlXML.UseSMS = True Then

            asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT, smsPartyCode, "Entry", smsEntryName, smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName, smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", "", "", "", 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1, smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo, smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, smsPaymentDetails, "", "", "", "", smsEntryMode, PinvSeries, Trim(txtMobileNo.Text), "", "", "", "", "", "", "", "", "", "", "", smsLrNo, smsLrDate, smsTrans, smsCases, smsSaddress, False, 0, SmsProductName, SmsProductNameQty, SmsProductNameQtyFree, SmsRemarks, SmsProductTotalQTY, SmsProductQtyFreeRpl)
        End If

        If asMdlXML.UseMAIL = True Then
            Dim smsnarr As String = String.Empty

            asSendMAILFromInvoices(ADJ_TYPE.ADJ_TOUT, smsPartyCode, "Entry", smsEntryName, smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName, smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", "", "", "", 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1, smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo, smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, "", "", "", "", "", smsEntryMode, "MAIL", smsnarr, "Product", "", "", 1)
        End If

        ' These assignments reset only local variables. The shared sms fields keep their values
        ' until the next call.
        smsBalance = Nothing
        PinvSeries = Nothing
        smsPaidAmount = Nothing
        pdtSMSPartyBalTillDate = Nothing
        smsEntryMode = Nothing
        smsPaymentDetails = Nothing
    End Function


    ''' <summary>
    ''' The scheme in Text42 has the form "a+b", and the entered quantity is scaled by a/(a+b). With
    ''' "10+2" and a quantity of 12, Text8 becomes 10 and Text41 keeps 12.
    ''' </summary>
    Private Sub asCheckAndCalulateSchemeTout()
        On Error Resume Next
        Dim mstrSchnew As String
        Dim mDblFree As Double
        Dim mDblRate As Double
        Dim mDblNewRate As Double
        Dim mDblQty As Double
        Dim mDblSch As Double
        Dim mDblSchNew As Double
        Dim mDblR1 As Double
        Dim mDblSuppSch As Double
        Dim mstrSchemeSplitNew As String
        mDblFree = 0
        mDblR1 = 0
        mstrSchnew = Text42.Text
        ' With no scheme, any quantity saved in Text41 by an earlier split is written back to
        ' Text8. Totals are then recalculated on the full quantity.
        If mstrSchnew = "" Then
            ' When MrpChangeonScheme is 1, MrpSchemeCal is run before the quantity is restored.
            If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then
                MrpSchemeCal(Combo10.Text, Text42.Text, Text43, pmsFrmTransferoutObjectControls.txtOrderDate, Val(pmsFrmTransferoutObjectControls.Text29.Text))
            End If
            If Val(Text41.Text) <> 0 Then
                Text8.Text = Text41.Text
                Text8.Tag = Text8.Text
                Text41.Text = ""
                Text8.Focus()
            Else
                Text8.Tag = Text8.Text
                Text8.Focus()
            End If
            Call TransferOutCalTotal(Me)
        Else
            ' Restoring the saved quantity first makes a repeated run split the original figure
            ' again, so the reduction does not compound.
            If Val(Text41.Text) <> 0 Then
                Text8.Text = Text41.Text
                Text8.Tag = Text8.Text
                Text41.Text = ""
            End If
            ' If there is no "+", InStr returns 0 and the first Mid gets a length of -1. That
            ' raises an error, the assignment is skipped and mDblSchemeNew stays 0, which sends
            ' the code to the branch that clears the scheme.
            Dim mIntPlusPosNew = InStr(mstrSchnew, "+")
            Dim mIntLenNew = mstrSchnew.Trim.Length
            Dim mDblSchemeNew, mDblSuppSchNew As Double
            mDblSchemeNew = Val(Mid(mstrSchnew, 1, Val(mIntPlusPosNew - 1)))
            mDblSuppSchNew = Val(Mid(mstrSchnew, Val(mIntPlusPosNew + 1), Val(mIntLenNew)))
            mDblSchNew = mDblSchemeNew + mDblSuppSchNew
            mDblSuppSch = Val(Text23.Text)
            mDblQty = Val(Text8.Text)
            ' mDblRate holds the reduced quantity, not a price. It replaces Text8 only when
            ' positive, so a zero scheme part leaves the entered quantity unchanged.
            mDblRate = mDblSchemeNew * mDblQty / mDblSchNew
            If mDblRate > 0 Then
                Text8.Text = mDblRate
            End If
            Text8.Text = DecimalUpto24(Text8)
            Text8.Tag = Text8.Text
            ' Totals are recalculated before Text42 is validated, so they reflect the scaled
            ' quantity even when the scheme is later cleared.
            Call TransferOutCalTotal(Me)
            ' A valid scheme is stored back in normalized "a+b" form, and the pre-split quantity
            ' is kept in Text41 for the restore step above.
            If mDblSchemeNew > 0 And mDblSuppSchNew > 0 Then
                Text42.Text = mDblSchemeNew.ToString.Trim & "+" & mDblSuppSchNew.ToString.Trim
                Text41.Text = DecimalUpto24Num(mDblQty)
            Else
                Text42.Text = ""
                Text8.Focus()
                Exit Sub
            End If
            If mDblRate > 0 Then
                Text8.Text = DecimalUpto24Num(mDblRate)
            End If
            ' When the multidiscount parameter is non-zero, the multi-discount panel is shown and
            ' its four discount boxes are put back in the tab order. Focus then goes to the first
            ' of them. Otherwise focus moves straight to Text32.
            If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                If saleStopOnDiscount = False And txtDiscCommon(4).TabStop = True Then
                    txtDiscCommon(4).TabStop = False
                    txtDiscCommon(5).TabStop = False
                    txtDiscCommon(6).TabStop = False
                    txtDiscCommon(7).TabStop = False
                End If
                pnlMultiDisc.Visible = True
                pnlDiscConv.Visible = True
                txtDiscCommon(4).TabStop = True
                txtDiscCommon(5).TabStop = True
                txtDiscCommon(6).TabStop = True
                txtDiscCommon(7).TabStop = True
                pnlMultiDisc.BringToFront()
                txtDiscCommon(4).Focus()
            Else
                Text32.Focus()
            End If
            mDblFree = 0
            mDblQty = 0
            mDblSch = 0
            mDblNewRate = 0
            mDblRate = 0
            mDblR1 = 0
            mstrSchnew = Nothing
            mstrSchemeSplitNew = Nothing
            mDblSchNew = 0
            mDblSchemeNew = 0
        End If
    End Sub



End Class
