' Part of the sale-entry form, with three routines that work on the form's controls and on shared
' globals. asPrepairSMSForSale copies the invoice header, party and grid data into shared sms*
' variables, adds the party's running balance when a Sale template needs it, and sends the result
' by SMS, mail or import/export mail. asClearDetailsItem empties the item-entry controls and hides
' the item panels so the next product starts blank. asCheckAndCalculateScheme reads a "buy+free"
' scheme from Text42, scales the quantity in Text8 to the billed share, keeps the unscaled
' quantity in Text41, then recalculates totals and moves focus. Every routine runs under On Error
' Resume Next, so a failing statement is skipped and the routine carries on.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports pmsCommonNet4v2
Imports PmsGstValidationDll
Imports System.Drawing.Font
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports System.Net.Mail
Imports GSerialNoLib
Imports System.Data.SqlClient
Imports PmsUtl
Imports System.ServiceProcess
Imports System.Drawing.Printing
Imports DateFormatDll

Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' chSendSMS is the user's per-invoice choice that asPrepairSMSForSale checks. The labels below
    ''' are hidden together by asClearDetailsItem.
    ''' </summary>
    Public WithEvents chSendSMS As System.Windows.Forms.CheckBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label

    Private Sub asPrepairSMSForSale()
        On Error Resume Next
        Dim balance As Double
        Dim bala As Double = 0

        Dim objRow1() As DataRow
        Dim HideSMSSend As Short
        Dim i As Integer

        ' Decides whether the checkbox controls sending. If the HIDESENDSMSOPTION parameter row
        ' exists with value 1, the checkbox is ignored. Otherwise, when neither mail option is on,
        ' an invisible or unchecked box stops the routine.
        If UseSMS = True Then
            objRow1 = GetParameter2DataTable("fieldname1='HIDESENDSMSOPTION' AND fieldvalue1>0", False, 0, False)
            HideSMSSend = objRow1.Length
            If HideSMSSend > 0 Then

                If objRow1(0)("fieldvalue1") = 1 Then
                Else
                    If UseMAIL = False And UseIEMAIL = False Then
                        If Me.chSendSMS.Visible = False Or Me.chSendSMS.CheckState = CheckState.Unchecked Then
                            Exit Sub
                        End If
                    End If

                End If
            Else
                If UseMAIL = False And UseIEMAIL = False Then
                    If Me.chSendSMS.Visible = False Or Me.chSendSMS.CheckState = CheckState.Unchecked Then
                        Exit Sub
                    End If
                End If
            End If

        End If

        ' Stops here when none of the three channels is on, so nothing below runs.
        If Not UseSMS And Not UseMAIL And Not UseIEMAIL Then Exit Sub

        smsEntryName = "Sale"

        Dim xAction As String
        ' The accept button's caption tells a new entry from a modification. The templates receive
        ' this value as the action.
        If Command2.Text = "&Accept" Then
            xAction = "Entry"
        Else
            xAction = "Modify"
        End If

        smsInvNo = Text5.Text
        ' Keeps the first six characters and the last two. A dd/MM/yyyy text becomes dd/MM/yy.
        smsInvDate = Strings.Left(Text6.Text, 6) & Strings.Right(Text6.Text, 2)
        smsInvTime = txtTime.Text
        smsSaddress = Text3.Text

        ' The party name is cut to 20 characters and trimmed to keep the message short.
        smsPartyName = Trim(Strings.Left(TextParty.Text, 20))
        smsPartyCode = Val(txtPcode.Text)
        smsNOItem = Val(Text20.Text)
        smsGross = Val(Text14.Text)
        smsAmount = Val(Text12.Text)
        smsTaxAmt = Val(Text40.Text)
        smsDiscAmount = Val(Text4.Text)
        smsCashCredit = Combo9.Text

        SmsProductName = TextPrd.Text
        SmsRemarks = Text37.Text

        ' bala is never changed, so the paid amount is 0 and the balance equals the gross. When
        ' the gross is also 0, smsBalanceAmt is not assigned here and keeps its earlier value.
        smsPaidAmt = bala
        If Not bala = smsGross Then

            smsBalanceAmt = smsGross - bala
        End If

        Dim param As String = ""
        If Combo17.Visible = True Then
            param = Combo17.Text
        End If

        Dim vchNo As String = ""
        vchNo = smsInvNo

        Dim smsWarehouseID As Short = 0

        ' Replaces the party code read from txtPcode with the one taken from the party text box.
        ' This is the value the balance lookup and the send calls use.
        smsPartyCode = Val(Cutting(TextParty))

        Dim smsAsOnDate As Date = Format(CDate(Text6.Text), "dd/MM/yyyy")

        ' Transport details are read only when the distribution button is visible. "/  /" is the
        ' blank masked date, which becomes an empty string instead of being parsed.
        If Me.Command22(1).Visible = True Then


            smsLrNo = pmsFrmDistributionObjectControls.Text26.Text.Trim
            If pmsFrmDistributionObjectControls.Text30.Text.Trim = "/  /" Then
                smsLrDate = ""
            Else
                smsLrDate = Format(CDate(pmsFrmDistributionObjectControls.Text30.Text), "dd/MM/yy")
            End If

            smsTrans = pmsFrmDistributionObjectControls.Text29.Text.Trim
            smsCases = Val(pmsFrmDistributionObjectControls.Text25.Text)

        End If


        Dim rsParty As New Recordset
        Dim SQL As String
        ' The balance is worked out only when at least one Sale template contains the
        ' <PARTYCURRENTBAL> placeholder, which avoids the ledger query otherwise.
        SQL = "select * from mailsmssetting where smsformname='Sale' and smsmessagetext like '%<PARTYCURRENTBAL>%'"

        rsParty.Open(SQL, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If rsParty.RecordCount > 0 Then
            ' When ShowCurrentBal is -1 or 1, the form has already shown the balance, so the label
            ' text is used as it stands.
            If Mytable328.Fields("ShowCurrentBal").Value = -1 Or Mytable328.Fields("ShowCurrentBal").Value = 1 Then
                smsPartyCurBal = Label43.Text

            Else


                ' Asks for the balance as of the day after the invoice date. A positive result is
                ' labelled Dr. A zero or negative result is negated and labelled Cr., so -1500
                ' becomes "1500.00 Cr.".
                balance = ReturnBalance(smsPartyCode, smsAsOnDate.Date.AddDays(1), 1, 1, Nothing, Nothing)

                If balance > 0 Then
                    smsPartyCurBal = (Format(balance, "########0.00") & " Dr.")
                ElseIf (balance <= 0) Then
                    smsPartyCurBal = (Format(balance * -1, "########0.00") & " Cr.")
                End If
            End If

            ' On a credit sale the invoice gross is applied to the balance. Val reads only the
            ' number: "1500.00 Cr." with a gross of 400 gives 1100, and "1500.00 Dr." gives 1900.
            ' The Dr./Cr. suffix is dropped in both cases.
            If Combo9.Text.ToUpper = "CREDIT" Then
                If smsPartyCurBal.Contains("Cr.") = True Then
                    smsPartyCurBal = Val(smsPartyCurBal) - Val(smsGross)
                Else
                    smsPartyCurBal = Val(smsPartyCurBal) + Val(smsGross)
                End If
            End If
        End If
        rsParty.Close()

        ' The product summaries are rebuilt from the grid. The earlier TextPrd value in
        ' SmsProductName is replaced by the loop.
        SmsProductName = ""
        SmsProductNameQty = ""
        SmsProductNameQtyFree = ""
        SmsProductTotalQTY = ""

        SmsProductQtyFreeRpl = ""

        ' Each grid row adds one entry to five parallel strings, with entries joined by " \ ".
        ' Column 0 is the product and columns 4, 5 and 6 are quantities. Each Trim = "" test
        ' decides whether the entry needs the separator before it.
        For i = 0 To ListGrid.Rows - 1

            If SmsProductName.Trim = "" Then
                SmsProductName = ListGrid.TextMatrix(i, 0)
            Else
                SmsProductName = SmsProductName & " \ " & ListGrid.TextMatrix(i, 0)
            End If

            If SmsProductNameQty.Trim = "" Then
                SmsProductNameQty = ListGrid.TextMatrix(i, 0) & "-" & ListGrid.TextMatrix(i, 4)
            Else
                SmsProductNameQty = SmsProductNameQty & " \ " & ListGrid.TextMatrix(i, 0) & "-" & ListGrid.TextMatrix(i, 4)
            End If

            If SmsProductNameQtyFree.Trim = "" Then
                SmsProductNameQtyFree = ListGrid.TextMatrix(i, 0) & "-" & ListGrid.TextMatrix(i, 4) & "-" & ListGrid.TextMatrix(i, 5)
            Else
                SmsProductNameQtyFree = SmsProductNameQtyFree & " \ " & ListGrid.TextMatrix(i, 0) & "-" & ListGrid.TextMatrix(i, 4) & "-" & ListGrid.TextMatrix(i, 5)
            End If

            Dim TotalQ5 As Double
            ' Adds the three quantity columns. Values 10, 2 and 1 give an entry such as "Name-13"
            ' in SmsProductTotalQTY.
            TotalQ5 = Val(ListGrid.TextMatrix(i, 4)) + Val(ListGrid.TextMatrix(i, 5)) + Val(ListGrid.TextMatrix(i, 6))

            If SmsProductTotalQTY.Trim = "" Then
                SmsProductTotalQTY = ListGrid.TextMatrix(i, 0) & "-" & TotalQ5
            Else
                SmsProductTotalQTY = SmsProductTotalQTY & " \ " & ListGrid.TextMatrix(i, 0) & "-" & TotalQ5
            End If

            If SmsProductQtyFreeRpl.Trim = "" Then
                SmsProductQtyFreeRpl = ListGrid.TextMatrix(i, 0) & "-" & ListGrid.TextMatrix(i, 4) & "-" & ListGrid.TextMatrix(i, 5) & "-" & ListGrid.TextMatrix(i, 6)
            Else
                SmsProductQtyFreeRpl = SmsProductQtyFreeRpl & " \ " & ListGrid.TextMatrix(i, 0) & "-" & ListGrid.TextMatrix(i, 4) & "-" & ListGrid.TextMatrix(i, 5) & "-" & ListGrid.TextMatrix(i, 6)
            End If
        Next
        If UseSMS = True Then
            ' The SMS call is the only one that gets the mobile number, the current balance, the
            ' transport fields and the product summaries. The third argument is always "Entry",
            ' while xAction carries entry or modify.
            asSendSMSFromInvoices(ADJ_TYPE.ADJ_SALE, smsPartyCode, "Entry", smsEntryName, smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName,
                                smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", "",
                                 "", "", 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1,
                                smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo,
                                smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, smsPartyCurBal, "", "", "", "", xAction, param, Trim(txtMobileNo.Text), "", "", "", "", "", "", "", "", "", "", "", smsLrNo, smsLrDate, smsTrans, smsCases, smsSaddress, False, 0, SmsProductName, SmsProductNameQty, SmsProductNameQtyFree, SmsRemarks, SmsProductTotalQTY, SmsProductQtyFreeRpl)
        End If

        If UseMAIL = True Then
            Dim AttachmentFileName As String = String.Empty
            ' The mail path first creates an invoice CSV file and attaches the file name it
            ' returns.
            AttachmentFileName = dm_CreateInvoiceCSVFile(smsInvNo, "", 0)

            asSendMAILFromInvoices(ADJ_TYPE.ADJ_SALE, smsPartyCode, "Entry", smsEntryName, smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName,
                                smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", "",
                                 "", "", 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1,
                                smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo,
                                smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, "", "", "", "", "", xAction, "MAIL", AttachmentFileName, "Product", "", "", 0)
        End If

        If UseIEMAIL = True Then

            ' The import/export mail uses its own adjustment type and the "MAILIMPEXP" mode. It
            ' sends no attachment and uses the copied voucher number.
            asSendMAILFromInvoices(ADJ_TYPE.ADJ_SALEIMPEXP, smsPartyCode, "Entry", smsEntryName, vchNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName,
                                smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", "",
                                 "", "", 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1,
                                smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo,
                                smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, "", "", "", "", "", xAction, "MAILIMPEXP", "", "Product", "", "", 0)
        End If

    End Sub
    Public Sub asClearDetailsItem()
        On Error Resume Next


        ' Resets the product's stored value along with the visible fields, so nothing from the
        ' previous product carries over.
        TextPrd.AccessibleDescription = 0

        Text13.Text = "" 'qty free
        Text8.Text = ""
        Text8.Tag = ""
        Text23.Text = "" 'Qty
        Text16.Text = "" 'txtRepl
        Text17.Text = "" 'Product Name
        Text9.Text = "" 'txtsrNo
        Text19.Text = "" 'txtBarcode
        Text45.Text = ""
        Text224.Text = 0
        Text225.Text = 0
        Label14.Text = ""

        If Not less = 0 Then
            Text32.Text = Val(less).ToString
        Else
            Text32.Text = "0.00"
        End If
        Text15.Text = "0"
        Text28.Text = ""
        Text59.Text = ""
        Text53.Text = ""
        Text33.Text = ""
        Text35.Text = ""
        Text54.Text = ""
        Text41.Text = "" 'Sch FreeQty

        Text21.Text = "" 'sch Disc
        Text42.Text = "" 'sch
        Text43.Text = "" 'multiunit
        Text22.Text = "" 'orgdist
        Combo10.Text = ""
        If Combo16.Enabled = True Then
            Combo16.Text = ""
        End If

        Text32.Text = "0.00"

        Text15.Text = "0"

        Text28.Text = ""
        Text51.Text = ""
        Textprddetail.Text = ""
        Label69.Text = "Box(Unit)"
        Text1.Text = ""
        Text44.Text = ""
        Text34.Text = ""
        Text24.Text = ""
        Text7.Text = ""
        Text222.Text = ""
        Text223.Text = ""


        txtCommon.Item(6).Text = ""
        txtCommon.Item(6).Tag = ""
        txtDiscCommon.Item(4).Text = ""
        txtDiscCommon.Item(5).Text = ""
        txtDiscCommon.Item(6).Text = ""
        txtDiscCommon.Item(7).Text = ""


        ' Hides the discount frames that asCheckAndCalculateScheme opens when multidiscount is on.
        ' The next item then starts with them closed.
        Frame1.Item(3).Visible = False
        Frame1.Item(2).Visible = False
        Prodmodi_List = 0
        Frame2.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label7.Visible = False
        Label13.Visible = False
        Label14.Visible = False
        Label15.Visible = False
        Label20.Visible = False
        Label18.Visible = False
        Label61.Visible = False
        Label60.Visible = False
        Label24.Visible = False
        Label21.Visible = False
        Label26.Visible = False
        Label25.Visible = False
        Label72.Item(0).Visible = False
        Label73.Item(0).Visible = False
        lblGeneralDiscount.Text = ""
        lblScheme1.Text = ""
        Label300.Text = ""
        Label86.Text = ""
        lblOrderQty.Text = ""

        ' The multi-unit control is touched only when it holds a quantity. Its row 2, cells 1 and
        ' 2, are cleared together with the quantity.
        If PmsUCMultiUnit1.txtQty.Text <> "" Then
            PmsUCMultiUnit1.txtQty.Text = ""
            PmsUCMultiUnit1.dg.Rows(2).Cells(1).Value = ""
            PmsUCMultiUnit1.dg.Rows(2).Cells(2).Value = ""
        End If


    End Sub
    ''' <summary>
    ''' StopOnObj set to False runs the same calculation without moving focus to any control.
    ''' </summary>
    Private Sub asCheckAndCalculateScheme(Optional ByRef StopOnObj As Boolean = True)
        On Error Resume Next
        Dim TotalQty As Double, CQty As Double, BQty As Double, FQty As Double, instr1 As Integer, len1 As Integer
        Dim strSchPer As String, B1Qty As Double = 0, F1Qty As Double = 0
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset, cnt As Integer
        q1 = 0
        cnt = 0
        FreeCalDistribution(Me)
        If Not rs Is Nothing Then
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
            End If
        End If

        strSchPer = Text42.Text
        ' With no scheme, a quantity held in Text41 from an earlier scheme split goes back into
        ' Text8. Totals are then recalculated and the routine ends.
        If strSchPer = "" Then

            If Mytable328.Fields("MrpChangeonScheme").Value = 1 Then

                MrpSchemeCal(Combo10.Text, Text42.Text, Text43, Text22, Val(Text19.Text))
            End If
            If Not Val(Text41.Text) = 0 Then
                Text8.Text = Text41.Text
                Text8.Tag = Text8.Text
                Text41.Text = ""
                If StopOnObj = True Then Text8.Focus()
            Else
                If StopOnObj = True Then Text8.Tag = Text8.Text
                If StopOnObj = True Then Text8.Focus()
            End If

            Call DistributionCalTotal(Me)
            Exit Sub
        End If
        ' Restores the unscaled quantity before scaling again. Without this, each run would shrink
        ' the figure once more, for example 24 to 20 and then 20 to about 16.67 under "10+2".
        If Not Val(Text41.Text) = 0 Then
            Text8.Text = Text41.Text
            Text8.Tag = Text8.Text
            Text41.Text = ""

        End If
        ' Splits the scheme at "+". For "10+2", instr1 is 3, B1Qty is 10 and F1Qty is 2. With no
        ' "+", instr1 is 0, B1Qty stays 0 and the whole text goes into F1Qty.
        instr1 = InStr(strSchPer, "+")
        len1 = strSchPer.Trim.Length

        If instr1 - 1 >= 0 Then
            B1Qty = Val(Mid(strSchPer, 1, instr1 - 1))
        End If
        If len1 >= 0 Then
            F1Qty = Val(Mid(strSchPer, instr1 + 1, len1))
        End If
        TotalQty = B1Qty + F1Qty
        BQty = Val(Text23.Text)
        FQty = Val(Text8.Text)
        ' The billed share is buy/(buy+free) of the entered quantity. With "10+2" and 24 entered,
        ' 10*24/12 gives 20. A result that is not positive, including 0/0 from "0+0", leaves Text8
        ' as it is.
        CQty = (B1Qty * FQty) / (TotalQty)
        If CQty > 0 Then
            Text8.Text = CQty
            Text8.Tag = CQty
        End If
        Text8.Text = pms.DecimalUpto24(Text8)
        Text8.Tag = Text8.Tag

        ' A valid scheme keeps the unscaled quantity in Text41 and writes the scheme back in a
        ' normalized form. If either part is not positive, the scheme is cleared and the routine
        ' exits without recalculating totals.
        If B1Qty > 0 And F1Qty > 0 Then
            Text41.Text = FQty

            Text41.Text = pms.DecimalUpto24(Text41)

            Text42.Text = B1Qty.ToString.Trim & "+" & F1Qty.ToString.Trim
        Else
            Text42.Text = ""
            If StopOnObj = True Then Text8.Focus()
            Exit Sub
        End If

        Call DistributionCalTotal(Me)

        ' After a scheme, focus goes to the quantity field if it is still zero. Otherwise, when
        ' multidiscount is on, the discount frames open and the cursor lands on the first discount
        ' or the money field, depending on saleStopOnDiscount. When it is off, the cursor goes to
        ' Text32.
        If Mytable328.Fields("multidiscount").Value <> 0 Then
            If StopOnObj = True Then
                If Val(Text23.Text) = 0 Then
                    Text23.Focus()
                Else
                    Frame1.Item(3).Visible = True
                    Frame1.Item(2).Visible = True
                    Frame1.Item(3).BringToFront()
                    If saleStopOnDiscount Then
                        txtDiscCommon.Item(4).Focus() 'ORG Dist
                    Else
                        Text1.Focus() 'Money
                    End If
                End If

            End If
        Else
            If StopOnObj = True Then
                If Val(Text23.Text) = 0 Then
                    Text23.Focus()
                Else
                    Text32.Focus()
                End If

            End If
        End If


        ' The MRP scheme adjustment runs again after the scheme text has been normalized, so it
        ' sees the rewritten "buy+free" value.
        If Mytable328.Fields("MrpChangeonScheme").Value = 1 Then
            MrpSchemeCal(Combo10.Text, Text42.Text, Text43, Text22, Val(Text19.Text))
        End If
    End Sub

End Class
