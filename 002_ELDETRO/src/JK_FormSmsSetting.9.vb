' Sends or queues SMS messages from an SMS settings form, based on the mode text in Text23 and the
' rows shown in the flex grid dg. Button7_Click picks the branch. Each branch either calls a
' preparing function in this file or sends a DWM status message to every configured account.
' Success is judged by a positive integer result. After a success, the handler passes an F3 key
' press to the grid's own key-down handler. All handlers use On Error Resume Next, so a failing
' statement is skipped instead of stopping the method.
Imports AxMSHierarchicalFlexGridLib

Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a branch by comparing Text23 exactly for the first two modes, trimmed for the third,
    ''' and upper-cased for the fourth. Any other text does nothing.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error Resume Next

        Dim ibresult As Integer
        Dim strM As String = String.Empty
        Dim strArr As String()
        Dim intI As Integer
        Dim in_AccPostId As String = String.Empty
        Dim in_itno As String = String.Empty

        Dim st_smsno As String = String.Empty
        Dim st_smstype As String = String.Empty
        Dim st_smsurl As String = String.Empty

        Dim st_smsacc As String = String.Empty
        Dim st_smspass As String = String.Empty
        Dim st_smssender As String = String.Empty

        Dim st_companymag As String = String.Empty
        Dim st_procenm As String = String.Empty
        Dim st_reason As String = String.Empty
        Dim smsmsg As String = String.Empty
        Dim in_smsid As Integer

        If Text23.Text = "SALES OUTSTANDING" Then
            ibresult = asPrepairSMSForSalesOutstanding()
            If ibresult > 0 Then
                MsgBox("OutStanding Message sent to the party.", MsgBoxStyle.Information, "Outstanding Message")

                ' This runs only when at least one message was reported, so a zero result leaves
                ' the grid as it is.
                Call dg_KeyDownEvent(dg, New DMSHFlexGridEvents_KeyDownEvent(CType(Keys.F3, Short), 1))
            End If
        ElseIf Text23.Text = "DWM STATUS" Then
            If UseSMS = False Then
                MsgBox("SMS is not allowed!", MsgBoxStyle.Information, "PMS SMS")
                Exit Sub
            End If
            If MsgBox("Do you want to send SMS for DWM STATUS?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "PMS SMS") = MsgBoxResult.No Then
                Exit Sub
            End If
            ' Looks up the DWMSMSACCOUNT parameter rows. Only the first row's smsacc column is
            ' used, as a comma-separated list of account ids.
            Dim dr_GetDwmDetail As DataRow() = GetParameter2DataTable("fieldname1='DWMSMSACCOUNT'", False, 0, False)
            If dr_GetDwmDetail.Length > 0 Then
                ' A blank smsacc value ends this branch without any message to the user.
                If dr_GetDwmDetail(0).Item("smsacc").ToString <> "" Then
                    ' For example, "12,15" splits into two elements, so two sends are made, with
                    ' ids 12 and 15. A non-numeric element makes CInt fail, and that send is
                    ' skipped.
                    strArr = Split(dr_GetDwmDetail(0).Item("smsacc").ToString, ",")

                    For intI = LBound(strArr) To UBound(strArr)

                        in_AccPostId = "" : in_itno = "" : st_smsno = "" : st_smstype = "" : st_smsurl = "" : st_smsacc = "" : st_smspass = "" : st_smssender = ""
                        st_companymag = "" : st_procenm = "" : st_reason = ""

                        ' The same cells are read on every pass: column 2, rows 1 to 11. Every
                        ' account therefore receives identical detail values.
                        in_AccPostId = dg.TextMatrix(1, 2)
                        in_itno = dg.TextMatrix(2, 2)
                        st_smsno = dg.TextMatrix(3, 2)
                        st_smstype = dg.TextMatrix(4, 2)
                        st_smsurl = dg.TextMatrix(5, 2)
                        st_smsacc = dg.TextMatrix(6, 2)
                        st_smspass = dg.TextMatrix(7, 2)
                        st_smssender = dg.TextMatrix(8, 2)
                        st_companymag = dg.TextMatrix(9, 2)
                        st_procenm = dg.TextMatrix(10, 2)
                        st_reason = dg.TextMatrix(11, 2)

                        ' The arguments are positional, so their order must match the callee
                        ' exactly. The grid values go into the block after "ACCEPT" and the two
                        ' empty strings.
                        asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_DMWREPORT, CInt(strArr(intI)), "Entry", "", "", "", "", "", "", 0, 0, 0, 0, 0, 0, "", "", "", "", 0,
                                        "", "", "", "", "", "", "",
                                        "", "", "", "", "", "", "",
                                        "", "", "", "", "", "", "",
                                        "ACCEPT",
                                        "", "",
                                        in_AccPostId, in_itno, st_smsno, st_smstype, st_smsno, st_smsacc, st_smspass, st_smssender, st_companymag, st_procenm, st_reason,
                                        "", "", "", 0, "", False, 0, "", "", "", "", "", "")
                    Next
                    ' This confirmation appears after the loop whether or not each individual send
                    ' succeeded.
                    MsgBox("Message has been created to be sent!", MsgBoxStyle.Information, "PMS SMS")
                End If
            Else
                smsmsg = "There is no Account found on which DWM Status sms will be sent!"
                MsgBox(smsmsg, MsgBoxStyle.Information, "Invalid DWM Status SMS account")
            End If
        ElseIf Text23.Text.Trim = "SALEINVOICEWISE OUTSTANDING" Then
            ibresult = rkPrepairSMSForInvoiceWiseOutstanding()
            If ibresult > 0 Then
                MsgBox("Invoice Wise OutStanding Message sent to the Party.", MsgBoxStyle.Information, "Outstanding Message")

                Call dg_KeyDownEvent(dg, New DMSHFlexGridEvents_KeyDownEvent(CType(Keys.F3, Short), 1))
            End If
        ElseIf Text23.Text.ToUpper = "INVOICE BULK SMS" Then

            ' All four invoice types call the same counting function, and only the message text
            ' differs. Any other invoice type does nothing.
            If TxtInvoiceType.Text.ToUpper = "SALE" Then
                ibresult = rkSendBulkInvoiceSms()
                If ibresult > 0 Then
                    MsgBox(ibresult & " Sale Sms Prepaired to send to Party.", MsgBoxStyle.Information, "Invoice Bulk Sms")

                    Call dg_KeyDownEvent(dg, New DMSHFlexGridEvents_KeyDownEvent(CType(Keys.F3, Short), 1))
                End If
            ElseIf UCase(TxtInvoiceType.Text) = "TOUT" Then
                ibresult = rkSendBulkInvoiceSms()
                If ibresult > 0 Then
                    MsgBox(ibresult & " Tout Sms Prepaired to send to Party.", MsgBoxStyle.Information, "Invoice Bulk Sms")

                    Call dg_KeyDownEvent(dg, New DMSHFlexGridEvents_KeyDownEvent(CType(Keys.F3, Short), 1))
                End If
            ElseIf UCase(TxtInvoiceType.Text) = "MONEY RECIEPT" Then
                ibresult = rkSendBulkInvoiceSms()
                If ibresult > 0 Then
                    MsgBox(ibresult & " Money Reciept Sms Prepaired to send to Party.", MsgBoxStyle.Information, "Invoice Bulk Sms")

                    Call dg_KeyDownEvent(dg, New DMSHFlexGridEvents_KeyDownEvent(CType(Keys.F3, Short), 1))
                End If

            ElseIf TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then
                ibresult = rkSendBulkInvoiceSms()
                If ibresult > 0 Then
                    MsgBox(ibresult & " EMI Alert Sms Prepaired to send to Party.", MsgBoxStyle.Information, "Invoice Bulk Sms")

                    Call dg_KeyDownEvent(dg, New DMSHFlexGridEvents_KeyDownEvent(CType(Keys.F3, Short), 1))
                End If
            End If
        End If
        ibresult = 0
        strM = Nothing
        intI = 0
        in_AccPostId = Nothing
        in_itno = Nothing
        st_smsno = Nothing
        st_smstype = Nothing
        st_smsurl = Nothing
        st_smsacc = Nothing
        st_smspass = Nothing
        st_smssender = Nothing
        st_companymag = Nothing
        st_procenm = Nothing
        st_reason = Nothing

        smsmsg = Nothing
        in_smsid = 0
    End Sub

    ''' <summary>
    ''' Sends an outstanding-balance SMS for each grid row whose selection flag in column 15 is 1.
    ''' It reads the message fields from columns 1 to 14 of that row.
    ''' </summary>
    Private Function rkPrepairSMSForInvoiceWiseOutstanding() As Integer
        On Error Resume Next

        Dim StmobileNo As String = String.Empty
        Dim StAccountNo As String = String.Empty
        Dim StSmsDetail As String = String.Empty
        Dim stBillNo As String = String.Empty
        Dim dbArrear As Double
        Dim dbNewBill As Double
        Dim dbAmtPaid As Double
        Dim StBillDate As String = String.Empty
        Dim StLastPayDate As String = String.Empty
        Dim intAccPostId As Integer
        Dim intSmsIdValue As Integer

        Dim stPayStatus As String = String.Empty

        Dim StArrBill As String = String.Empty
        Dim StAhead As String = String.Empty
        Dim strInvoiceFrom As String = String.Empty

        Dim InResult As Integer = 0
        Dim StMsg As String = String.Empty

        ' With SMS disabled the result is 0, so the caller shows nothing and does not refresh the
        ' grid.
        If UseSMS = False Then Return InResult

        StMsg = "Outstanding"
        StAhead = "Sale"
        Dim intRow As Integer
        ' Row 0 is the grid header, so data starts at row 1.
        For intRow = 1 To dg.Rows - 1

            ' The count is raised before the selection check, so the result equals the number of
            ' data rows, not the number of messages sent.
            InResult += 1

            dg.Col = 0
            dg.Row = intRow
            If Val(dg.TextMatrix(intRow, 15)) = 1 Then

                ' Fields are cleared first. A conversion that fails on this row then leaves a
                ' blank or zero value instead of the previous row's value.
                StmobileNo = ""
                StAccountNo = "" : StSmsDetail = "" : stBillNo = ""
                dbArrear = 0 : dbNewBill = 0 : dbAmtPaid = 0 : StBillDate = "" : StLastPayDate = ""
                intAccPostId = 0 : intSmsIdValue = 0 : stPayStatus = "" : StArrBill = "" : strInvoiceFrom = ""

                StmobileNo = dg.TextMatrix(intRow, 1)
                StAccountNo = dg.TextMatrix(intRow, 2)
                ' Val turns the cell into a number, which is stored back as text. For example,
                ' "0012" becomes "12" and "abc" becomes "0".
                StSmsDetail = Val(dg.TextMatrix(intRow, 3))
                stBillNo = dg.TextMatrix(intRow, 4)

                stPayStatus = dg.TextMatrix(intRow, 5)

                dbArrear = CDbl(dg.TextMatrix(intRow, 6))
                dbNewBill = CDbl(dg.TextMatrix(intRow, 7))
                dbAmtPaid = CDbl(dg.TextMatrix(intRow, 8))
                StBillDate = dg.TextMatrix(intRow, 9)
                StLastPayDate = dg.TextMatrix(intRow, 10)
                ' CShort limits the post id to the range -32768 to 32767. A larger value raises an
                ' overflow, the assignment is skipped, and the id stays 0.
                intAccPostId = CShort(dg.TextMatrix(intRow, 11))
                intSmsIdValue = CInt(dg.TextMatrix(intRow, 12))

                StArrBill = dg.TextMatrix(intRow, 13)
                strInvoiceFrom = dg.TextMatrix(intRow, 14)

                ' Every message here is sent as a sale adjustment with the text "Outstanding" and
                ' "Sale". The pay status fills two argument positions.
                rkSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE, intSmsIdValue, StMsg, StAhead, StmobileNo, StAccountNo, StSmsDetail,
                                    StLastPayDate, stBillNo,
                                     dbArrear, dbNewBill, dbAmtPaid, intAccPostId, stPayStatus, StBillDate, StArrBill, strInvoiceFrom, stPayStatus,
                                     "", "", "", "", "", "", "", "", "", "ACCEPT", 0, "", "", "", "", 0, 0, 0, "", "", 0, 0, "", "")

            End If
        Next

        StmobileNo = Nothing
        StAccountNo = Nothing : StSmsDetail = Nothing : stBillNo = Nothing
        dbArrear = Nothing : dbNewBill = Nothing : dbAmtPaid = Nothing : StBillDate = Nothing : StLastPayDate = Nothing
        intAccPostId = Nothing : intSmsIdValue = Nothing : stPayStatus = Nothing : StArrBill = Nothing : StAhead = Nothing : strInvoiceFrom = Nothing

        Return InResult

    End Function

    ''' <summary>
    ''' Counts the selected grid rows that have a 10-character mobile number. The column layout
    ''' depends on whether the invoice type is EMI ALERT.
    ''' </summary>
    Private Function rkSendBulkInvoiceSms() As Integer
        On Error Resume Next
        Dim StReallaccno As String = String.Empty
        Dim StReallmobile As String = String.Empty
        Dim INREALITYCNT As Integer = 0
        Dim IntRow As Integer

        ' Nothing converts to 0 for an Integer result, so disabled SMS reads as no messages.
        If UseSMS = False Then Return Nothing

        For IntRow = 1 To dg.Rows - 1

            dg.Col = 0
            dg.Row = IntRow
            ' EMI ALERT rows use column 14 for the flag, column 7 for the mobile and column 13 for
            ' the account. Other types use columns 8, 5 and 7.
            If UCase(TxtInvoiceType.Text) = "EMI ALERT" Then
                ' dg.Row was just set to IntRow, so this reads the same row as the lines below.
                If Val(dg.TextMatrix(dg.Row, 14)) = 1 Then

                    StReallaccno = ""
                    StReallmobile = ""

                    StReallmobile = dg.TextMatrix(IntRow, 7)
                    StReallaccno = dg.TextMatrix(IntRow, 13)

                    ' For example, "9876543210" is counted, while "+919876543210" (13 characters)
                    ' and a blank cell are not. Spaces count toward the length, so a padded
                    ' 8-digit number passes.
                    If StReallmobile.Trim <> "" And StReallmobile.Length = 10 Then
                        INREALITYCNT = INREALITYCNT + 1
                    End If

                End If
            Else
                If Val(dg.TextMatrix(IntRow, 8)) = 1 Then

                    StReallaccno = ""
                    StReallmobile = ""

                    StReallmobile = dg.TextMatrix(IntRow, 5)
                    StReallaccno = dg.TextMatrix(IntRow, 7)

                    If StReallmobile.Trim <> "" And StReallmobile.Length = 10 Then
                        INREALITYCNT = INREALITYCNT + 1
                    End If

                End If
            End If
        Next IntRow

        ' Assigning to the function name sets the return value. The reset of the local afterwards
        ' does not change it.
        rkSendBulkInvoiceSms = INREALITYCNT

        StReallaccno = Nothing
        StReallmobile = Nothing
        INREALITYCNT = Nothing
    End Function

    ''' <summary>
    ''' Closes the form with no save step.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        On Error Resume Next
        Close()
    End Sub

    ''' <summary>
    ''' Colours each cell the user enters light blue.
    ''' </summary>
    Private Sub dg_EnterCell(sender As Object, e As EventArgs) Handles dg.EnterCell
        On Error Resume Next
        dg.CellBackColor = Color.FromArgb(194, 224, 255)
    End Sub
End Class
