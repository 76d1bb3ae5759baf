' Gathers flagged rows from dg and hands them, one call per row or phone number, to SMS routines,
' returning how many rows or numbers were handled; it also rewrites a line-based job file and
' drives a status popup and monitor window for a backup service. The form's functions read fixed
' column positions from dg, so each function only fits the column layout it was written for. The
' configuration class builds the new content in a temporary file and overwrites the target only
' after that write succeeds, keeping the old content as a backup copy. The coordinator holds all
' its state in shared fields, so Attach must run first. After that, a 1.5-second timer polls an
' error-log file and a service snapshot, shows a popup again only when the status key changes, and
' hides it after five seconds; closing the owner form tears everything down.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll

Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form

    Public WithEvents txtToDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtPMessage As System.Windows.Forms.TextBox
    ''' <summary>
    ''' In the promotional routine this box takes precedence over txtPMessage whenever its text is
    ''' not blank.
    ''' </summary>
    Public WithEvents txtPMessage1 As AxMicrosoft.Vbe.Interop.Forms.AxTextBox
    Public WithEvents Image6 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Scans rows 1 to dg.Rows - 1 and, for each row whose column 19 holds 1, passes columns 1 to
    ''' 18 to asSendSMSFromInvoices as a sale outstanding alert. The count it returns includes every
    ''' scanned row, flagged or not.
    ''' </summary>
    Private Function asPrepairSMSForSalesOutstanding() As Integer
        On Error GoTo L0
        Dim CNTS As Integer
        Dim strmobileno As String = String.Empty
        Dim strAdjMode As String = String.Empty
        Dim strActNo As String = String.Empty
        Dim strAcctName As String = String.Empty
        Dim intAdjID As Integer
        Dim lngCreditID As Integer
        Dim CurBal As Double
        Dim PAyamount As Double
        Dim dblInVAmt As Double
        Dim dblRecAmt As Double
        Dim strRemark As String = String.Empty
        Dim dblCreditNoteAmt As Double
        Dim dblBal As Double
        Dim strInvoiceNo As String = String.Empty
        Dim strInvRefNo As String = String.Empty
        Dim strChequeno As String = String.Empty
        Dim strCity As String = String.Empty
        Dim strArea As String = String.Empty
        Dim strSAccount As String = String.Empty
        Dim strBillDateNda As String = String.Empty
        Dim StrRefBillNoDa As String = String.Empty
        Dim strSalesMan As String = String.Empty
        Dim strChqDesc As String = String.Empty
        Dim strContactNo As String = String.Empty
        Dim strAdd As String = String.Empty
        Dim strLastBillDate As String = String.Empty
        Dim strLastBillAmount As String = String.Empty
        Dim strInvGr As String = String.Empty
        Dim strAdjType As String = String.Empty
        Dim StrReminderType As String = String.Empty
        Dim strAdjDate As String = String.Empty
        Dim strAdjDateSend As String = String.Empty
        Dim strOpeningBal As String = String.Empty
        Dim strExpiryDate As String = String.Empty
        Dim strCalculationkey As String = String.Empty
        Dim strInvNOSend As String = String.Empty
        Dim strAdvType As String = String.Empty
        CNTS = 0
        Dim amt1 As Double
        Dim dblOpBal As Double
        Dim strMessageType As String = String.Empty
        Dim I As Integer

        '-------------------------OUTSTANDING ALERT----------------------------
        If UseSMS = True Then

            strMessageType = "Outstanding"
            strAdjType = "Sale"
            strAdjDate = ""
            strmobileno = ""
            strAdjMode = ""
            strCalculationkey = ""
            lngCreditID = 0

            ' Row 0 is skipped. If dg.Rows is 1 or less the loop body never runs and the result is
            ' 0.
            For I = 1 To dg.Rows - 1
                ' The count is raised before the flag test, so 5 data rows with 2 flagged return
                ' 5, not 2.
                CNTS = CNTS + 1
                dg.Col = 0
                dg.Row = I
                ' Val gives 0 for blank or non-numeric text, so such rows are skipped; text like
                ' "1" or "1.00" passes.
                If Val(dg.get_TextMatrix(I, 19)) = 1 Then
                    ' Every row field is cleared first so values from an earlier flagged row
                    ' cannot reach this row's call.
                    strAdjType = ""
                    strAdjDate = ""
                    strAdvType = ""
                    strAdjMode = ""
                    lngCreditID = 0
                    strAcctName = ""
                    intAdjID = 0
                    strInvoiceNo = ""
                    strInvRefNo = ""
                    strChequeno = ""
                    strCity = ""
                    strArea = ""
                    strSAccount = ""
                    strBillDateNda = ""
                    StrRefBillNoDa = ""
                    strSalesMan = ""
                    strChqDesc = ""
                    strContactNo = ""
                    strAdd = ""
                    strLastBillDate = ""
                    strLastBillAmount = ""
                    strInvGr = ""
                    strAdjType = ""
                    CurBal = 0
                    PAyamount = 0
                    amt1 = 0
                    dblOpBal = 0

                    strAcctName = dg.get_TextMatrix(I, 2)
                    ' This is an implicit text-to-Integer conversion. Non-numeric text raises an
                    ' error, and the handler resumes at the next statement, leaving intAdjID at
                    ' the 0 set above.
                    intAdjID = dg.get_TextMatrix(I, 1)
                    ' Column 3 feeds four variables. amt1 and dblOpBal are later formatted with
                    ' "#######0.00##", which keeps two to four decimals, so 1234.5 becomes
                    ' "1234.50" and 12.3456 stays "12.3456".
                    PAyamount = Val(dg.get_TextMatrix(I, 3))
                    CurBal = Val(dg.get_TextMatrix(I, 3))
                    amt1 = Val(dg.get_TextMatrix(I, 3))
                    dblOpBal = Val(dg.get_TextMatrix(I, 3))

                    strInvoiceNo = dg.get_TextMatrix(I, 4)
                    strInvRefNo = dg.get_TextMatrix(I, 5)
                    strChequeno = dg.get_TextMatrix(I, 6)
                    strCity = dg.get_TextMatrix(I, 7)
                    strArea = dg.get_TextMatrix(I, 8)
                    strSAccount = dg.get_TextMatrix(I, 9)
                    strBillDateNda = dg.get_TextMatrix(I, 10)
                    StrRefBillNoDa = dg.get_TextMatrix(I, 11)
                    strSalesMan = dg.get_TextMatrix(I, 12)
                    strChqDesc = dg.get_TextMatrix(I, 13)
                    strContactNo = dg.get_TextMatrix(I, 14)
                    strAdd = dg.get_TextMatrix(I, 15)
                    strLastBillDate = dg.get_TextMatrix(I, 16)
                    strLastBillAmount = dg.get_TextMatrix(I, 17)
                    strInvGr = dg.get_TextMatrix(I, 18)

                    ' strmobileno, strActNo, dblInVAmt, dblRecAmt, dblCreditNoteAmt and dblBal are
                    ' never filled from the row, so the call receives empty or zero values for
                    ' them. strAdjDate is passed in two positions.
                    PMSModMailSMS.asSendSMSFromInvoices(ADJ_TYPE.ADJ_SALE, intAdjID, strMessageType, strAdjType, strAdjDate, strmobileno, strAdjMode, strActNo, strAcctName, CurBal, dblInVAmt, dblRecAmt, dblCreditNoteAmt, dblBal, lngCreditID, "", StrReminderType, strCalculationkey, strAdjDate, 0, "", strBillDateNda, strCity, strArea, strSAccount, strInvoiceNo, strInvRefNo, strChequeno, StrRefBillNoDa, strInvGr, strSalesMan, strChqDesc, strAdd, strLastBillDate, strLastBillAmount, strContactNo, VB6.Format(amt1, "#######0.00##"), VB6.Format(dblOpBal, "#######0.00##"), strAdjDateSend, strInvNOSend, strExpiryDate, "ACCEPT", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "", False, 0, "", "", "", "", "", "")

                End If

            Next I

        End If

        ' The return value is set before the locals are cleared, so the clearing below does not
        ' change the result.
        asPrepairSMSForSalesOutstanding = CNTS
        CNTS = 0
        strmobileno = Nothing
        strAdjMode = Nothing
        strActNo = Nothing
        strAcctName = Nothing
        intAdjID = 0
        lngCreditID = 0
        CurBal = 0
        PAyamount = 0
        dblInVAmt = 0
        dblRecAmt = 0
        strRemark = Nothing
        dblCreditNoteAmt = 0
        dblBal = 0
        strInvoiceNo = Nothing
        strInvRefNo = Nothing
        strChequeno = Nothing
        strCity = Nothing
        strArea = Nothing
        strSAccount = Nothing
        strBillDateNda = Nothing
        StrRefBillNoDa = Nothing
        strSalesMan = Nothing
        strChqDesc = Nothing
        strContactNo = Nothing
        strAdd = Nothing
        strLastBillDate = Nothing
        strLastBillAmount = Nothing
        strInvGr = Nothing
        strAdjType = Nothing
        StrReminderType = Nothing
        strAdjDate = Nothing
        strAdjDateSend = Nothing
        strOpeningBal = Nothing
        strExpiryDate = Nothing
        strCalculationkey = Nothing
        strInvNOSend = Nothing
        strAdvType = Nothing
        amt1 = 0
        dblOpBal = 0
        strMessageType = Nothing
        I = 0
        Exit Function
' Lock errors, recognised by "currently locked by user" or "Could not update" in the message, wait
' two seconds and retry the same statement; any other error continues with the next statement.
L0:
        If (Err.Description.Contains("currently locked by user")) Or (Err.Description.Contains("Could not update")) Then
            Call System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Sends one typed message to the phone numbers of flagged rows and to the numbers typed in
    ''' txtPMobileNos. It returns how many sends it made, or 0 after a warning when the message is
    ''' blank.
    ''' </summary>
    Private Function asPrepairPromotionalSMS_101115() As Integer
        On Error Resume Next

        Dim CNTS As Integer
        Dim strmobileno As String = String.Empty
        Dim strMessageToSend As String = String.Empty
        CNTS = 0

        ' txtPMessage1 is tested by its Text but read through Value; txtPMessage is the fallback.
        If txtPMessage1.Text.Trim <> "" Then
            strMessageToSend = txtPMessage1.Value
        Else
            strMessageToSend = txtPMessage.Text
        End If
        ' A blank message stops here before any row is read.
        If strMessageToSend.Trim = "" Then
            MsgBox("Sorry! Please enter Message text To be sent.", MsgBoxStyle.Information, "Invalid MSG Text")
            txtPMessage.Focus()
            Exit Function
        End If
        ' UseSMS is set just before it is tested, so the block below always runs and the flag
        ' stays True after this function returns.
        UseSMS = True

        Dim I As Integer
        Dim mobileFromtextbox() As String
        Dim J As Integer
        If UseSMS = True Then

            For I = 1 To dg.Rows - 1
                dg.Col = 0
                dg.Row = I


                ' An exact, case-sensitive match on "COUNTER SALE" after trimming selects the
                ' layout with the flag in column 13 and the number in column 5. Any other text
                ' uses the flag in column 18 and the number in column 3.
                If TxtMessageType.Text.Trim = "COUNTER SALE" Then
                    If Val(dg.get_TextMatrix(I, 13)) = 1 Then
                        strmobileno = dg.get_TextMatrix(I, 5)
                        ' Only blank numbers are skipped here. Unlike the typed list below, there
                        ' is no length or numeric check, and only calls that are actually made are
                        ' counted.
                        If Trim(strmobileno) <> "" Then
                            CNTS = CNTS + 1
                            asSMSXMLFile(strmobileno, strMessageToSend, "", "", "", "", "PROM", "", "")
                        End If

                    End If
                Else ''-------------INVOICES LIKE INVOICE TYPE--------------------
                    If Val(dg.get_TextMatrix(I, 18)) = 1 Then
                        strmobileno = ""
                        strmobileno = dg.get_TextMatrix(I, 3)

                        If strmobileno.Trim <> "" Then
                            CNTS = CNTS + 1
                            asSMSXMLFile(strmobileno, strMessageToSend, "", "", "", "", "PROM", "", "")
                        End If

                    End If

                End If


            Next I

            If (txtPMobileNos.Text.Trim <> "") Then

                ' The split uses ", " exactly. "1111111111, 2222222222" gives two entries, but
                ' "1111111111,2222222222" gives one 21-character entry that the length check then
                ' drops.
                mobileFromtextbox = Split(txtPMobileNos.Text, ", ")
                For J = LBound(mobileFromtextbox) To UBound(mobileFromtextbox)
                    strmobileno = ""
                    strmobileno = mobileFromtextbox(J)
                    If strmobileno.Trim = "" Then Continue For
                    ' An entry is sent and counted only if it is exactly ten characters after
                    ' trimming and IsNumeric accepts it; the untrimmed entry is what gets passed
                    ' on.
                    If strmobileno.Trim.Length <> 10 Then Continue For
                    If IsNumeric(strmobileno) = False Then Continue For


                    CNTS = CNTS + 1

                    asSMSXMLFile(strmobileno, strMessageToSend, "", "", "", "", "PROM", "", "")



                Next J
            End If

        End If
        asPrepairPromotionalSMS_101115 = CNTS
        CNTS = 0
        strmobileno = Nothing
        strMessageToSend = Nothing
        I = 0
        mobileFromtextbox = Nothing
        J = 0
        Exit Function
L0:
        If (Err.Description.Contains("currently locked by user")) Or (Err.Description.Contains("Could not update")) Then
            Call System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' For rows whose column 15 holds 1, maps columns 1 to 14 onto one rkSendSMSFromInvoices call
    ''' as a sale outstanding alert. The running count kept in the function's own value is set back
    ''' to 0 at the end, so callers receive 0.
    ''' </summary>
    Private Function rkPrepairSMSForInvoiceWiseOutstanding() As Integer
        On Error Resume Next

        Dim strName As String = String.Empty
        Dim strAcct_No As String = String.Empty
        Dim strPAN_No As String = String.Empty
        Dim strGR_NO As String = String.Empty
        Dim dblOpenBal As Double
        Dim dblTotalSale As Double
        Dim dblTotalPayment As Double
        Dim strLastBillDate As String = String.Empty
        Dim strSalesMan As String = String.Empty
        Dim intInvNO As Integer
        Dim strInvRefNo As String = String.Empty
        Dim intBillType As Integer
        Dim strLastBill_Amt As String = String.Empty
        Dim strCurrentBal As String = String.Empty
        Dim strAdjType As String = String.Empty
        rkPrepairSMSForInvoiceWiseOutstanding = 0
        Dim strMessageType As String = String.Empty
        '-------------------------OUTSTANDING ALERT----------------------------

        If UseSMS = True Then
            strMessageType = "Outstanding"
            strAdjType = "Sale"

            For I As Integer = 1 To dg.Rows - 1
                rkPrepairSMSForInvoiceWiseOutstanding = rkPrepairSMSForInvoiceWiseOutstanding + 1
                dg.Col = 0
                dg.Row = I


                ' As elsewhere, Val turns blank or non-numeric flags into 0, so those rows are
                ' skipped.
                If Val(dg.get_TextMatrix(I, 15)) = 1 Then

                    strName = ""
                    strAcct_No = ""
                    strPAN_No = ""
                    strGR_NO = ""
                    dblOpenBal = 0
                    dblTotalSale = 0
                    dblTotalPayment = 0
                    strLastBillDate = ""
                    strSalesMan = ""
                    intInvNO = 0
                    strInvRefNo = ""
                    intBillType = 0
                    strLastBill_Amt = ""
                    strCurrentBal = ""


                    strName = dg.get_TextMatrix(I, 1)
                    strAcct_No = dg.get_TextMatrix(I, 2)
                    ' The text passes through Val and back to a string, so "00123" becomes "123"
                    ' and blank text becomes "0".
                    strPAN_No = Val(dg.get_TextMatrix(I, 3))
                    strGR_NO = dg.get_TextMatrix(I, 4)

                    strInvRefNo = dg.get_TextMatrix(I, 5)

                    ' Columns 6 to 8 are converted implicitly to Double. Non-numeric text raises
                    ' an error that Resume Next skips, leaving the 0 set above.
                    dblOpenBal = dg.get_TextMatrix(I, 6)
                    dblTotalSale = dg.get_TextMatrix(I, 7)
                    dblTotalPayment = dg.get_TextMatrix(I, 8)
                    strLastBillDate = dg.get_TextMatrix(I, 9)
                    strSalesMan = dg.get_TextMatrix(I, 10)
                    ' CShort only accepts -32768 to 32767. A larger invoice number raises an error
                    ' and leaves intInvNO at 0.
                    intInvNO = CShort(dg.get_TextMatrix(I, 11))
                    intBillType = dg.get_TextMatrix(I, 12)
                    strLastBill_Amt = dg.get_TextMatrix(I, 13)
                    strCurrentBal = dg.get_TextMatrix(I, 14)
                    ' strInvRefNo is passed in two positions; most trailing arguments are fixed
                    ' blanks or zeros with "ACCEPT".
                    PMSModMailSMS.rkSendSMSFromInvoices(ADJ_TYPE.ADJ_SALE, intBillType, strMessageType, strAdjType, strName, strAcct_No, strPAN_No, strSalesMan, strGR_NO, dblOpenBal, dblTotalSale, dblTotalPayment, intInvNO, strInvRefNo, strLastBillDate, strLastBill_Amt, strCurrentBal, strInvRefNo, "", "", "", "", "", "", "", "", "", "ACCEPT", 0, "", "", "", "", 0, 0, 0, "", "", 0, 0, "", "")


                End If


            Next
        End If

        strName = Nothing
        strAcct_No = Nothing
        strPAN_No = Nothing
        strGR_NO = Nothing
        dblOpenBal = 0
        dblTotalSale = 0
        dblTotalPayment = 0
        strLastBillDate = Nothing
        strSalesMan = Nothing
        intInvNO = 0
        strInvRefNo = Nothing
        intBillType = 0
        strLastBill_Amt = Nothing
        strCurrentBal = Nothing
        strAdjType = Nothing
        rkPrepairSMSForInvoiceWiseOutstanding = 0
    End Function

    Private Sub txtToDate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtToDate.KeyDown
        On Error Resume Next
        ' Key handling is delegated to Keyb.
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' On Enter, a valid date or a fully blank mask reloads the list for the TxtFromdate to
    ''' txtToDate range, passing Check3's state. A partly typed, invalid date keeps focus in the box
    ''' instead.
    ''' </summary>
    Private Sub txtToDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtToDate.KeyPress
        On Error Resume Next
        Dim blnReject As Boolean
        Dim blnBlank As Boolean
        If Asc(eventArgs.KeyChar) = 13 Then
            If Not IsDate(txtToDate.Text) Then
                blnBlank = IsMaskDateBlank(txtToDate)
                If Not blnBlank Then
                    blnReject = True
                    txtToDate.Focus()
                Else
                    rKShowCounterSaleListForMessage(dg, Image6, IIf(Check3.Checked, True, False), TxtFromdate, txtToDate)
                End If
            Else
                rKShowCounterSaleListForMessage(dg, Image6, IIf(Check3.Checked, True, False), TxtFromdate, txtToDate)
            End If
        End If
        ' The character is written back unchanged, so the keystroke always reaches the box.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        blnReject = False
        blnBlank = False
    End Sub

    ''' <summary>
    ''' Normalises the text with Sk_MaskDateConversion first. Invalid text that is not a blank mask
    ''' cancels validation and keeps focus. A valid date is cancelled when pms.DateCheck returns 1,
    ''' and it is reformatted by pms.DateFormat even when cancelled.
    ''' </summary>
    Private Sub txtToDate_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtToDate.Validating
        On Error Resume Next
        Dim varDataChk As Integer
        Dim blnBlank As Boolean
        txtToDate.Text = PmsUtl.Sk_MaskDateConversion(txtToDate.Text)
        If Not IsDate(txtToDate.Text) Then
            blnBlank = IsMaskDateBlank(txtToDate)
            If Not blnBlank Then
                eventArgs.Cancel = True
                txtToDate.Focus()
            End If
        Else
            varDataChk = pms.DateCheck(txtToDate)
            If varDataChk = 1 Then
                eventArgs.Cancel = True
            End If
            txtToDate.Text = pms.DateFormat(txtToDate)
        End If
        varDataChk = 0
        blnBlank = False
    End Sub

    ''' <summary>
    ''' Sends each flagged row's own stored message to that row's number and returns how many were
    ''' sent.
    ''' </summary>
    Private Function rkSendBulkInvoiceSms() As Integer
        On Error Resume Next

        Dim strMobileNos As String = String.Empty
        Dim strMessage As String = String.Empty
        Dim intCount As Integer = 0
        If UseSMS = True Then
            For I As Integer = 1 To dg.Rows - 1


                dg.Col = 0
                dg.Row = I
                ' "EMI ALERT" is matched case-insensitively through UCase. It uses the flag in
                ' column 14, the number in column 7 and the message in column 13; other types use
                ' columns 8, 5 and 7.
                If UCase(TxtInvoiceType.Text) = "EMI ALERT" Then
                    ' dg.Row was just set to I, so this reads the same row as the indexed calls
                    ' below.
                    If Val(dg.get_TextMatrix(dg.Row, 14)) = 1 Then

                        strMobileNos = ""
                        strMessage = ""
                        strMobileNos = dg.get_TextMatrix(I, 7)
                        strMessage = dg.get_TextMatrix(I, 13)

                        ' Length is measured before trimming. Ten digits pass, but ten digits plus
                        ' a trailing space are rejected and not counted.
                        If strMobileNos.Trim <> "" And strMobileNos.Length = 10 Then
                            intCount = intCount + 1
                            asSMSXMLFile(strMobileNos, strMessage, "", "", "", "", "SMS", "", "")
                        End If
                    End If
                Else
                    If Val(dg.get_TextMatrix(I, 8)) = 1 Then
                        strMobileNos = ""
                        strMessage = ""
                        strMobileNos = dg.get_TextMatrix(I, 5)
                        strMessage = dg.get_TextMatrix(I, 7)

                        If strMobileNos.Trim <> "" And strMobileNos.Length = 10 Then
                            intCount = intCount + 1
                            asSMSXMLFile(strMobileNos, strMessage, "", "", "", "", "SMS", "", "")
                        End If


                    End If
                End If
            Next I
        End If
        rkSendBulkInvoiceSms = intCount
        strMobileNos = Nothing
        strMessage = Nothing
        intCount = 0
    End Function

    ''' <summary>
    ''' When the sender is an AxMSHFlexGrid, inserts column 0 of its current row at the caret. For
    ''' example, "Dear ," with the caret at 5 and source "Name" becomes "Dear Name,", and the caret
    ''' moves to 9, just after the insert.
    ''' </summary>
    Private Sub txtMover_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragDrop
        On Error Resume Next
        Dim Text As String = String.Empty
        Dim Source As String = String.Empty
        Dim sLeft As String = String.Empty
        Dim sRight As String = String.Empty
        Dim iCurPos As Integer
        Dim sNew As String = String.Empty
        If TypeOf sender Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            Source = sender.TextMatrix(sender.row, 0)
            txtMover.Focus()
            sLeft = Strings.Left(txtMover.Text, txtMover.SelectionStart)
            ' Mid is 1-based, so SelectionStart + 1 starts at the first character after the caret.
            If txtMover.Text <> "" Then sRight = Mid(txtMover.Text, txtMover.SelectionStart + 1)
            iCurPos = txtMover.SelectionStart
            sNew = sLeft & Source & sRight
            txtMover.Text = sNew
            txtMover.SelectionStart = iCurPos + Source.Length
        End If
        Text = Nothing
        Source = Nothing
        sLeft = Nothing
        sRight = Nothing
        iCurPos = 0
        sNew = Nothing
    End Sub

    Private Sub Check1_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check1.KeyPress
        On Error Resume Next
        ' Key handling is delegated to KeyF.
        Call KeyF(EventArgs)
    End Sub

End Class

''' <summary>
''' Static helper: the private constructor prevents instances.
''' </summary>
Friend NotInheritable Class AutoBackupServiceConfigurationFile

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Rewrites the file as headerLine, then the existing non-blank lines in first-seen order
    ''' without case-insensitive duplicates, then currentJobLine last. For example, old lines "H1",
    ''' "b", "JOB", "B" with job "job" become header, "b", "job". A Nothing headerLine or
    ''' currentJobLine fails at Trim.
    ''' </summary>
    Friend Shared Sub Update(ByVal filePath As String, ByVal headerLine As String, ByVal currentJobLine As String)
        ' A blank path returns without touching any file.
        If String.IsNullOrWhiteSpace(filePath) Then Return

        Dim allLines As New List(Of String)()
        If File.Exists(filePath) Then
            allLines.AddRange(ReadLinesShared(filePath))
        End If

        Dim outputLines As New List(Of String)()
        outputLines.Add(headerLine.Trim())

        Dim writtenLines As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim startIndex As Integer = 0

        ' The first line counts as an old header only when splitting on "|PMS|" gives exactly four
        ' parts, such as "a|PMS|b|PMS|c|PMS|d". Any other first line is kept as data.
        If allLines.Count > 0 Then
            Dim parts() As String = allLines(0).Split(New String() {"|PMS|"}, StringSplitOptions.None)
            If parts.Length = 4 Then
                startIndex = 1
            End If
        End If

        For index As Integer = startIndex To allLines.Count - 1
            Dim currentLine As String = allLines(index).Trim()
            If currentLine.Length = 0 Then Continue For
            ' Existing copies of the job line are dropped so it appears once, at the end. Other
            ' duplicates keep the spelling of their first occurrence.
            If String.Equals(currentLine, currentJobLine.Trim(), StringComparison.OrdinalIgnoreCase) Then Continue For
            If writtenLines.Add(currentLine) Then
                outputLines.Add(currentLine)
            End If
        Next

        Dim requestedJob As String = currentJobLine.Trim()
        ' A blank job line is not appended.
        If requestedJob.Length > 0 AndAlso writtenLines.Add(requestedJob) Then
            outputLines.Add(requestedJob)
        End If

        ' A bare file name has no directory part, so nothing is created for it.
        Dim directoryPath As String = Path.GetDirectoryName(filePath)
        If Not String.IsNullOrWhiteSpace(directoryPath) Then
            Directory.CreateDirectory(directoryPath)
        End If

        ' The GUID makes the temporary name unique per call, so concurrent updates do not share a
        ' temporary file.
        Dim tempFilePath As String = filePath & "." & Guid.NewGuid().ToString("N") & ".tmp"
        Dim backupFilePath As String = filePath & ".backup"

        Try
            ' Written as UTF-8 without a byte-order mark; ReadLinesShared detects any mark when
            ' reading back.
            File.WriteAllLines(tempFilePath, outputLines.ToArray(), New UTF8Encoding(False))

            ' The previous content is copied to ".backup" before being overwritten, replacing any
            ' earlier backup.
            If File.Exists(filePath) Then
                File.Copy(filePath, backupFilePath, True)
            End If

            File.Copy(tempFilePath, filePath, True)
        Finally
            Try
                If File.Exists(tempFilePath) Then
                    File.Delete(tempFilePath)
                End If
            Catch
            End Try
        End Try
    End Sub

    Private Shared Function ReadLinesShared(ByVal filePath As String) As String()
        ' Sharing ReadWrite and Delete lets the file be read while another process has it open for
        ' writing or deletion.
        Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
            Using reader As New StreamReader(stream, Encoding.UTF8, True)
                Dim lines As New List(Of String)()
                Do While Not reader.EndOfStream
                    lines.Add(reader.ReadLine())
                Loop
                Return lines.ToArray()
            End Using
        End Using
    End Function

End Class

Friend NotInheritable Class AutoBackupServiceUiCoordinator

    ''' <summary>
    ''' How long a newly shown popup stays before the auto-hide timer hides it.
    ''' </summary>
    Private Const PopupDisplayMilliseconds As Integer = 5000

    Private Shared _owner As Form
    Private Shared _applicationPath As String
    Private Shared _startService As Func(Of Boolean)
    Private Shared _stopService As Func(Of Boolean)
    Private Shared _openSettings As Action
    Private Shared _popup As AutoBackupRunningPopup
    Private Shared _monitor As AutoBackupServiceMonitorForm
    ''' <summary>
    ''' Polls RefreshPopup every 1500 ms while an owner is attached.
    ''' </summary>
    Private Shared _timer As Timer
    Private Shared _popupAutoHideTimer As Timer
    ''' <summary>
    ''' Status key of the last refresh while the error log existed; the popup is shown anew only
    ''' when the key changes.
    ''' </summary>
    Private Shared _lastPopupMessageKey As String

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reattaching the same owner only swaps the callbacks and refreshes, keeping the running
    ''' timers. A new owner first detaches the old one, then subscribes to its FormClosed and starts
    ''' polling. The auto-hide timer is created here but only started when a popup is shown.
    ''' </summary>
    Friend Shared Sub Attach(ByVal owner As Form, ByVal applicationPath As String, ByVal startService As Func(Of Boolean), ByVal stopService As Func(Of Boolean), ByVal openSettings As Action)
        ' A Nothing or disposed owner is ignored and any existing attachment is kept.
        If owner Is Nothing OrElse owner.IsDisposed Then Return

        If Object.ReferenceEquals(_owner, owner) Then
            _applicationPath = applicationPath
            _startService = startService
            _stopService = stopService
            _openSettings = openSettings
            RefreshPopup()
            Return
        End If

        Detach()
        _owner = owner
        _applicationPath = applicationPath
        _startService = startService
        _stopService = stopService
        _openSettings = openSettings

        AddHandler _owner.FormClosed, AddressOf OwnerFormClosed

        _timer = New Timer() With {.Interval = 1500}
        AddHandler _timer.Tick, AddressOf PopupTimerTick
        _timer.Start()

        _popupAutoHideTimer = New Timer() With {.Interval = PopupDisplayMilliseconds}
        AddHandler _popupAutoHideTimer.Tick, AddressOf PopupAutoHideTimerTick

        RefreshPopup()
    End Sub

    ''' <summary>
    ''' Opens the monitor window once and restores it on later calls. The popup is hidden because an
    ''' open monitor suppresses it.
    ''' </summary>
    Friend Shared Sub ShowDetails(ByVal owner As Form, ByVal applicationPath As String, ByVal startService As Func(Of Boolean), ByVal stopService As Func(Of Boolean), ByVal openSettings As Action)
        Attach(owner, applicationPath, startService, stopService, openSettings)

        If _monitor Is Nothing OrElse _monitor.IsDisposed Then
            _monitor = New AutoBackupServiceMonitorForm(_applicationPath, _startService, _stopService, _openSettings)
            AddHandler _monitor.FormClosed, AddressOf MonitorFormClosed
            _monitor.Show(_owner)
        Else
            If Not _monitor.Visible Then
                _monitor.Show(_owner)
            End If

            If _monitor.WindowState = FormWindowState.Minimized Then
                _monitor.WindowState = FormWindowState.Normal
            End If

            _monitor.BringToFront()
            _monitor.Activate()
        End If

        HidePopup()
    End Sub

    Private Shared Sub PopupTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        RefreshPopup()
    End Sub

    Private Shared Sub PopupAutoHideTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        HidePopup()
    End Sub

    ''' <summary>
    ''' Decides the popup state in this order: no error log hides it; inactive service or open
    ''' monitor hides it; a visible popup is updated; otherwise a new popup is shown only for a
    ''' changed key.
    ''' </summary>
    Private Shared Sub RefreshPopup()
        If _owner Is Nothing OrElse _owner.IsDisposed OrElse String.IsNullOrWhiteSpace(_applicationPath) Then Return

        ' The popup is only considered while errorloga.txt exists in the application path. When it
        ' is absent the key is cleared, so the next failure counts as new.
        Dim hasFailure As Boolean = File.Exists(Path.Combine(_applicationPath, "errorloga.txt"))
        If Not hasFailure Then
            _lastPopupMessageKey = Nothing
            HidePopup()
            Return
        End If

        Dim snapshot As AutoBackupServiceSnapshot = AutoBackupServiceSnapshot.Read(_applicationPath)
        Dim currentMessageKey As String = BuildPopupMessageKey(snapshot)
        Dim isNewPopupMessage As Boolean = Not String.Equals(currentMessageKey, _lastPopupMessageKey, StringComparison.Ordinal)
        _lastPopupMessageKey = currentMessageKey

        Dim serviceIsActive As Boolean = snapshot.IsActive
        Dim monitorIsOpen As Boolean = _monitor IsNot Nothing AndAlso Not _monitor.IsDisposed

        ' The key was already stored above, so a status seen while hidden for these reasons will
        ' not reopen the popup later unless it changes.
        If Not serviceIsActive OrElse monitorIsOpen Then
            HidePopup()
            Return
        End If

        ' A visible popup is refreshed and repositioned on each tick without restarting the
        ' auto-hide timer, so it still hides five seconds after it first appeared.
        If _popup IsNot Nothing AndAlso Not _popup.IsDisposed AndAlso _popup.Visible Then
            _popup.UpdateStatus(snapshot)
            _popup.MoveToBottomRight(_owner)
            Return
        End If

        If Not isNewPopupMessage Then
            Return
        End If

        If _popup Is Nothing OrElse _popup.IsDisposed Then
            _popup = New AutoBackupRunningPopup(AddressOf OpenDetailsFromPopup)
        End If

        _popup.UpdateStatus(snapshot)
        _popup.MoveToBottomRight(_owner)
        _popup.Show(_owner)

        ' Stop then Start restarts the full 5000 ms countdown for the newly shown popup.
        If _popupAutoHideTimer IsNot Nothing Then
            _popupAutoHideTimer.Stop()
            _popupAutoHideTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Joins six status fields with "|", treating Nothing as empty. Status text "S", no state,
    ''' action "Copying", no error, and 2 of 5 jobs give "S||Copying||2|5". Invariant culture keeps
    ''' the numbers identical across locales.
    ''' </summary>
    Private Shared Function BuildPopupMessageKey(ByVal snapshot As AutoBackupServiceSnapshot) As String
        Dim statusText As String = If(snapshot.Status.HasValue, snapshot.Status.Value.ToString(), String.Empty)

        Return String.Join("|",
            statusText,
            If(snapshot.ReportedState, String.Empty),
            If(snapshot.CurrentAction, String.Empty),
            If(snapshot.LastError, String.Empty),
            snapshot.CompletedJobs.ToString(CultureInfo.InvariantCulture),
            snapshot.TotalJobs.ToString(CultureInfo.InvariantCulture)
        )
    End Function

    Private Shared Sub HidePopup()
        If _popupAutoHideTimer IsNot Nothing Then
            _popupAutoHideTimer.Stop()
        End If

        If _popup IsNot Nothing AndAlso Not _popup.IsDisposed Then
            _popup.Hide()
        End If
    End Sub

    Private Shared Sub OpenDetailsFromPopup()
        ' After Detach the owner is Nothing, so a late click from the popup does nothing.
        If _owner Is Nothing Then Return
        ShowDetails(_owner, _applicationPath, _startService, _stopService, _openSettings)
    End Sub

    ''' <summary>
    ''' Clearing the reference lets RefreshPopup consider the popup again, though it reappears only
    ''' if the status key has changed.
    ''' </summary>
    Private Shared Sub MonitorFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        _monitor = Nothing
        RefreshPopup()
    End Sub

    Private Shared Sub OwnerFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Ignores close events from any form other than the current owner.
        If Not ReferenceEquals(sender, _owner) Then Return
        Detach()
    End Sub

    ''' <summary>
    ''' Stops and disposes both timers before closing the windows so no tick runs against closing
    ''' forms, then clears every shared field so a later Attach starts fresh.
    ''' </summary>
    Private Shared Sub Detach()
        If _timer IsNot Nothing Then
            _timer.Stop()
            RemoveHandler _timer.Tick, AddressOf PopupTimerTick
            _timer.Dispose()
            _timer = Nothing
        End If

        If _popupAutoHideTimer IsNot Nothing Then
            _popupAutoHideTimer.Stop()
            RemoveHandler _popupAutoHideTimer.Tick, AddressOf PopupAutoHideTimerTick
            _popupAutoHideTimer.Dispose()
            _popupAutoHideTimer = Nothing
        End If

        If _popup IsNot Nothing Then
            _popup.Close()
            _popup.Dispose()
            _popup = Nothing
        End If

        If _monitor IsNot Nothing Then
            _monitor.Close()
            _monitor.Dispose()
            _monitor = Nothing
        End If

        If _owner IsNot Nothing Then
            RemoveHandler _owner.FormClosed, AddressOf OwnerFormClosed
        End If

        _owner = Nothing
        _applicationPath = Nothing
        _startService = Nothing
        _stopService = Nothing
        _openSettings = Nothing
        _lastPopupMessageKey = Nothing
    End Sub

End Class
