' Looks up sales-person parties for two text boxes and prepares credit-invoice notices for SMS and
' mail. Enter in txtSalesPer or txtSalesPerBill, or a double click or focus on txtSalesPerBill,
' checks the typed text against the party table with SK_Strvalidate. If the text is empty or has
' no match, a selection window opens, and the check is repeated to fill the companion box (Text57
' or Text58). asPrepairSMSForCredit loads the party row and the invoice figures from the form into
' shared sms* variables, then hands them to the SMS and mail senders. Every routine uses On Error
' Resume Next, so a failing statement is skipped rather than stopping the routine.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Office.Interop
Imports AxMSHFlexGridLib.MSHFlexGridArray
Imports DateFormatDll.Module1
Imports ELDETRO.PMSModMailSMS
Partial Friend Class Form12
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Companion box for txtSalesPerBill, passed to SK_Strvalidate alongside it in all three bill
    ''' handlers.
    ''' </summary>
    Public WithEvents Text58 As System.Windows.Forms.TextBox

    Private Sub txtSalesPer_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSalesPer.KeyPress
        On Error Resume Next
        Dim strsql As String = String.Empty
        Dim keyAscii As Integer = Asc(eventArgs.KeyChar)
        If keyAscii = 13 Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the box is empty;
            ' only its result decides whether the selection window opens.
            If txtSalesPer.Text.Trim = "" Or Not SK_Strvalidate(txtSalesPer, Text57, "pcode", "pname", "[party]", G_Con, "") Then
                strsql = "Select  pname,pcode  From [party] where accounttype=30 Order By pname"
                Call Sk_Selectionwindow(txtSalesPer, strsql, "Party LIST", G_Con, Command1, 0)
               ' Validation is repeated after the selection window so Text57 reflects whatever the
               ' window left in txtSalesPer; the return value is ignored here.
               SK_Strvalidate(txtSalesPer, Text57, "pcode", "pname", "[party]", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        strsql = Nothing
    End Sub
    Private Sub txtSalesPerBill_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtSalesPerBill.DoubleClick
        On Error Resume Next
        Dim strsql As String = String.Empty
        If txtSalesPerBill.Text.Trim = "" Or Not SK_Strvalidate(txtSalesPerBill, Text58, "pcode", "pname", "[party]", G_Con, "") Then
            ' Same lookup as txtSalesPer's, but the party list is further limited to StaffPerson 2
            ' or 0.
            strsql = "Select  pname,pcode  From [party] where accounttype=30 And(StaffPerson=2 or StaffPerson=0) Order By pname"
            Call Sk_Selectionwindow(txtSalesPerBill, strsql, "PARTY LIST", G_Con, txtreasonofreturn, 0)
            SK_Strvalidate(txtSalesPerBill, Text58, "pcode", "pname", "[party]", G_Con, "")
        End If
        strsql = Nothing
    End Sub
    Private Sub txtSalesPerBill_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtSalesPerBill.GotFocus
        On Error Resume Next
        Dim strsql As String = String.Empty
        ' A pending name is copied in and cleared before the flag checks, so it is consumed even
        ' when the lookup below is skipped.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            txtSalesPerBill.Text = NewPartyNameRplInOutFromMasterCalling
            NewPartyNameRplInOutFromMasterCalling = ""
        End If
        ' focusFlagCRD swallows exactly one focus arrival: it is cleared and the popup is skipped
        ' that time.
        If focusFlagCRD = True Then
            focusFlagCRD = False
            Exit Sub
        End If
        ' Once ShowSalesPerBill is True, later focus arrivals never open the window, since nothing
        ' in this routine sets it back to False.
        If ShowSalesPerBill = False Then
            ShowSalesPerBill = True
            If txtSalesPerBill.Text.Trim = "" Or Not SK_Strvalidate(txtSalesPerBill, Text58, "pcode", "pname", "[party]", G_Con, "") Then
                strsql = "Select  pname,pcode  From [party] where accounttype=30 And(StaffPerson=2 or StaffPerson=0) Order By pname"
                Call Sk_Selectionwindow(txtSalesPerBill, strsql, "PARTY LIST", G_Con, txtreasonofreturn, 0)
                 SK_Strvalidate(txtSalesPerBill, Text58, "pcode", "pname", "[party]", G_Con, "")
            End If
        End If
        strsql = Nothing
    End Sub
    Private Sub txtSalesPerBill_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSalesPerBill.KeyPress
        On Error Resume Next
        Dim strsql As String = String.Empty
        Dim keyAscii As Integer = Asc(eventArgs.KeyChar)
        If keyAscii = 13 Then
            If txtSalesPerBill.Text.Trim = "" Or Not SK_Strvalidate(txtSalesPerBill, Text58, "pcode", "pname", "[party]", G_Con, "") Then
                strsql = "Select  pname,pcode  From [party] where accounttype=30 And(StaffPerson=2 Or StaffPerson=0) Order By pname"
                Call Sk_Selectionwindow(txtSalesPerBill, strsql, "PARTY LIST", G_Con, txtreasonofreturn, 0)
               SK_Strvalidate(txtSalesPerBill, Text58, "pcode", "pname", "[party]", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        strsql = Nothing
    End Sub


    Private Sub asPrepairSMSForCredit()
        On Error Resume Next

        Dim l_Rs As Integer
        Dim strsql As String = String.Empty
        Dim l_PartyName As String
        Dim l_PartyCode As Integer
        Dim l_Amount As Double
        Dim l_Pending As String = String.Empty
        Dim l_CashRofile As String

        ' With no registration number nothing is gathered or sent.
        If RegistrationNo = "" Then Exit Sub

        l_PartyName = Text41.Text
        If l_PartyName = "" Then Exit Sub

        ' Val yields 0 for non-numeric text, giving the query "pcode=0".
        l_PartyCode = Val(Text42.Text)

        Dim bt As String = "select * from party where pcode=" & l_PartyCode
        If bt Is Nothing Then bt = ""
        strsql = bt
        Dim l_Rs_PartyDetails As Access.Dao.Recordset = Db.OpenRecordset(strsql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' RecordCount is only compared with zero below, which is enough to tell whether any party
        ' row came back.
        l_Rs = l_Rs_PartyDetails.RecordCount

        ' Shared party fields are blanked first, so a code with no row leaves empty details rather
        ' than those of an earlier invoice.
        smsPartyName = ""
        smsPartyCode = CInt("")
        smsPPhone1 = ""
        smsPPhone2 = ""
        smsPPhone3 = ""
        smsPAdd1 = ""
        smsPAdd2 = ""
        smsPAdd3 = ""
        smsPCity = ""
        smsPState = ""
        smsPBSTNo = ""
        smsPCSTNo = ""
        smsPContactPerson = ""
        smsPFax = ""
        smsPEmail = ""
        smsPDLNo = ""
        smsPPinCode = ""
        smsPartyName = Text41.Text
        ' Unlike Val above, CInt raises on non-numeric text; under Resume Next that leaves
        ' smsPartyCode unchanged.
        smsPartyCode = CInt(Text42.Text)

        If l_Rs > 0 Then
            ' Each field defaults to "" and is replaced only when the column is not DBNull; only
            ' the recordset's current row is read.
            smsPCity = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("city").Value) Then smsPCity = l_Rs_PartyDetails.Fields.Item("city").Value
            smsPPhone1 = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("phone1").Value) Then smsPPhone1 = l_Rs_PartyDetails.Fields.Item("phone1").Value
            smsPPhone2 = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("phone2").Value) Then smsPPhone2 = l_Rs_PartyDetails.Fields.Item("phone2").Value
            smsPPhone3 = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("phone3").Value) Then smsPPhone3 = l_Rs_PartyDetails.Fields.Item("phone3").Value
            smsPAdd1 = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("address1").Value) Then smsPAdd1 = l_Rs_PartyDetails.Fields.Item("address1").Value
            smsPAdd2 = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("address2").Value) Then smsPAdd2 = l_Rs_PartyDetails.Fields.Item("address2").Value
            smsPAdd3 = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("address3").Value) Then smsPAdd3 = l_Rs_PartyDetails.Fields.Item("address3").Value
            smsPState = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("state").Value) Then smsPState = l_Rs_PartyDetails.Fields.Item("state").Value
            smsPBSTNo = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("bstno").Value) Then smsPBSTNo = l_Rs_PartyDetails.Fields.Item("bstno").Value
            smsPCSTNo = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("cstno").Value) Then smsPCSTNo = l_Rs_PartyDetails.Fields.Item("cstno").Value
            smsPContactPerson = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("contactperson").Value) Then smsPContactPerson = l_Rs_PartyDetails.Fields.Item("contactperson").Value
            smsPFax = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("fax").Value) Then smsPFax = l_Rs_PartyDetails.Fields.Item("fax").Value
            smsPEmail = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("email").Value) Then smsPEmail = l_Rs_PartyDetails.Fields.Item("email").Value
            smsPDLNo = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("dlno").Value) Then smsPDLNo = l_Rs_PartyDetails.Fields.Item("dlno").Value
            smsPPinCode = "" : If Not IsDBNull(l_Rs_PartyDetails.Fields.Item("pincode").Value) Then smsPPinCode = l_Rs_PartyDetails.Fields.Item("pincode").Value

        End If

        ' The profile value stays "Entry" for both new and modified invoices, whereas entryModify
        ' below follows the button caption.
        l_CashRofile = "Entry"

        Dim entryModify As String = String.Empty
        ' A caption of exactly "&Accept" means a new entry; any other caption is treated as a
        ' modification.
        If Command2.Text = "&Accept" Then
            entryModify = "Entry"
        Else
            entryModify = "Modify"
        End If

        ' Invoice and payment fields are reset before being refilled, so values from another
        ' invoice do not reach the senders.
        smsInvoiceNo = ""
        smsInvoiceDate = ""
        smsInvoiceTime = ""
        smsEntryName = ""
        smsPayModeNo = ""
        l_Pending = ""
        smsPayModeTime = ""
        smsNOItem = 0
        smsGross = 0
        smsAmount = 0
        smsTaxAmt = 0
        l_Amount = 0
        smsInvoiceType = "0"
        smsPaidAmt = 0
        smsBalanceAmt = 0
        smsPayBank = ""
        smsPayModeNo = ""
        smsPaybleAt = ""
        smsCHDDNo = ""
        smsCHDDClearDate = ""
        smsPayMode = ""
        smsCHDDDate = ""

        smsEntryName = "Credit"
        smsInvoiceType = ""
        smsInvoiceNo = Text6.Text
        ' Keeps the first six and last two characters of Text1, so a dd/mm/yyyy text becomes
        ' dd/mm/yy.
        smsInvoiceDate = VB.Left(Text1.Text, 6) & VB.Right(Text1.Text, 2)
        ' Time comes from the clock at sending, in 12-hour form with AM/PM.
        smsInvoiceTime = Format(Now, "hh:mm tt")
        smsPayMode = ""
        smsNOItem = Val(Text7.Text)
        smsGross = Val(Text16.Text)
        smsAmount = Val(Text5.Text)
        smsTaxAmt = Val(Text18.Text)
        l_Amount = Val(Text17.Text) + Val(Text35.Text)
        smsInvoiceType = "0"
        smsPaidAmt = 0
        smsBalanceAmt = 0

        Dim rplRegNo As String = String.Empty
        rplRegNo = ""
        ' The registration text is passed only while Text55 is shown; otherwise the SMS call gets
        ' an empty string.
        If Text55.Visible = True Then rplRegNo = Text55.Text

        ' SMS and mail are independent checks, so both notices go out when both switches are on;
        ' smsCashCredit and smsDiscAmount carry whatever values they already hold.
        If UseSMS Then
            asSendSMSFromInvoices(ADJ_TYPE.ADJ_CDT, smsPartyCode, l_CashRofile, smsEntryName, smsInvoiceNo,
                                 smsInvoiceDate, smsInvoiceTime, smsCashCredit, smsPartyName, smsGross,
                                 smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", smsPayBank, smsPayMode,
                                 smsPayModeNo, 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1, smsPPhone2, smsPPhone3, smsPState,
                                 smsPPinCode, smsPBSTNo, smsPCSTNo, smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, "", "", smsPaybleAt, smsCHDDDate, smsCHDDClearDate,
                                 entryModify, rplRegNo, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                 0, "", False, 0, "", "", "", "", "", "")
        End If

        If UseMAIL Then
            ' The mail call takes the same leading arguments, but passes "MAIL" where the SMS call
            ' passes rplRegNo, and "Product" two places later.
            asSendMAILFromInvoices(ADJ_TYPE.ADJ_CDT, smsPartyCode, l_CashRofile, smsEntryName, smsInvoiceNo,
                                 smsInvoiceDate, smsInvoiceTime, smsCashCredit, smsPartyName, smsGross,
                                 smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", smsPayBank, smsPayMode,
                                 smsPayModeNo, 0, "", smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1, smsPPhone2, smsPPhone3, smsPState,
                                 smsPPinCode, smsPBSTNo, smsPCSTNo, smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, "", "", smsPaybleAt, smsCHDDDate, smsCHDDClearDate,
                                 entryModify, "MAIL", "", "Product", "", "", 0)
        End If

    End Sub

End Class
