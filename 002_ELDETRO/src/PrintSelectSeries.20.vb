' Partial form code for a print/export selection screen: builds a voucher SMS and handles the
' screen's controls. asSMSForVoucher reads one voucher's debit line with its party details over
' the shared G_con1 connection. It can add a party balance when the SMS template asks for one,
' then passes everything to asSendSMSFromInvoices. The event handlers send Enter and KeyUp keys to
' the shared KeyF and Keyb helpers and switch panels and button colours as the output type
' changes. Each change of output type clears DataGridView1. The rest of the handlers cover
' incremental grid search through Label14 and select-all on the grid's first column.
Imports DateFormatDll.Module1
Imports System.Data.OleDb
Imports ELDETRO.SK_ModAdjustBill
Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the result of asSendSMSFromInvoices only when WhatToDo is 0; for any other value the
    ''' result is never assigned, so the caller gets Nothing.
    ''' </summary>
    Private Function asSMSForVoucher(ByVal invno As String, ByVal makefile As Boolean, Optional ByVal WhatToDo As Integer = 0) As String
        ' On Error Resume Next makes each failing line be skipped. If no voucher row matches,
        ' every Rows(0) read fails, and the fields keep the values set in the reset block below.
        On Error Resume Next
        Dim Chqvalue As Object
        Dim VoucherCash As Object
        Dim MsgText As Object
        Dim ClearDate As Object
        Dim mOp As Object
        Dim mOpNo As Object
        Dim mOpDate As Object
        Dim mOpBank As String = String.Empty
        Dim iFrom As String = String.Empty
        Dim grno As String = String.Empty
        Dim time As String = String.Empty
        Dim prtType As String = String.Empty
        Dim comment As String = String.Empty
        Dim pname As String = String.Empty
        Dim pcode As Integer
        Dim flg1 As Integer
        Dim CRAmt As Double
        Dim DRAmt As Double
        Dim Balance As Double
        Dim ExtraAmt As Double
        Dim Tabref As Object
        Dim remark As String = String.Empty
        Dim mop1 As String = String.Empty
        Dim Cashamt As Double
        Dim Vatamt1 As Double
        Dim phone1 As String = String.Empty
        Dim phone2 As String = String.Empty
        Dim phone3 As String = String.Empty
        Dim address1 As String = String.Empty
        Dim address2 As String = String.Empty
        Dim address3 As String = String.Empty
        Dim city As String = String.Empty
        Dim state As String = String.Empty
        Dim bst As String = String.Empty
        Dim cst As String = String.Empty
        Dim contactperson As String = String.Empty
        Dim fax As String = String.Empty
        Dim email As String = String.Empty
        Dim dl As String = String.Empty
        Dim Pincode As String = String.Empty
        Dim MOfrom As String = String.Empty
        Dim MOmobileNo As String = String.Empty
        Dim VoucherName As String = String.Empty
        Dim VoucherNo As String = String.Empty
        Dim MOVoucherNo As String = String.Empty

        ' grno and MOfrom tag the message's origin as "Entry"; both are passed through unchanged
        ' to the SMS builder.
        grno = "Entry"
        prtType = "Voucher"
        MOfrom = "Entry"
        Dim upd As String
        ' Joins the voucher header to its detail lines and their party, keeping only 'Dr' detail
        ' rows, so row 0 is a debit line of the voucher. moptime is selected as a literal NULL.
        upd = "Select a.mno as invno, a.mdate as invdate,NULL as moptime,a.mop,A.mopdate,a.moppay,a.cleardate,a.mopno,b.dramount,a.mopbank,  p.pname, p.pcode,p.phone1,p.phone2,p.phone3,p.address1,p.address2,p.address3, p.city,p.state,p.bstno,p.cstno,p.contactperson, p.faxno,p.email,p.dlno,p.pincode from (Voucher a left join Voucherdetail b on a.mno=b.mno) left join party p On b.pcode=p.pcode where a.mno=? and b.acctYpe='Dr'"

        Dim Table As DataTable = New DataTable
        Dim data As OleDbDataAdapter
        data = New OleDbDataAdapter
        ' Opens the shared G_con1 only when it is closed and leaves it open afterwards for later
        ' queries.
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        data = New OleDbDataAdapter(upd, G_con1)
        ' OleDb binds parameters by position, so this one value fills the single ? in the query
        ' whatever its name; a Nothing invno is sent as an empty string.
        data.SelectCommand.Parameters.AddWithValue("@mno", If(invno, String.Empty))
        data.Fill(Table)
        data.Dispose()
        VoucherNo = Table.Rows(0).Item("mopno").ToString
        If IsDBNull(Table.Rows(0).Item("mopdate")) Then
            mOpDate = ""
        Else
            mOpDate = Format(Table.Rows(0).Item("mopdate"), "dd/MM/yy")
        End If
        ' moptime always comes back NULL from this query, so time ends up "".
        If Not IsDBNull(Table.Rows(0).Item("moptime")) Then
            time = Format(Table.Rows(0).Item("moptime"), "hh:mm tt")
        Else
            time = ""
        End If
        ' Maps the stored mode code "C" to CASH and "H" to CHEQUE; any other code leaves mOp
        ' unset.
        If Table.Rows(0).Item("mop").ToString = "C" Then
            mOp = "CASH"
        ElseIf Table.Rows(0).Item("mop").ToString = "H" Then
            mOp = "CHEQUE"
        End If
        ' Resets every field before reading the row, so the VoucherNo and time values set above
        ' are replaced here.
        flg1 = 0
        prtType = ""
        VoucherNo = ""
        mOpNo = ""
        time = ""
        flg1 = 0
        comment = ""
        pcode = 0
        phone1 = ""
        phone2 = ""
        phone3 = ""
        address1 = ""
        address2 = ""
        address3 = ""
        city = ""
        state = ""
        bst = ""
        cst = ""
        contactperson = ""
        fax = ""
        email = ""
        dl = ""
        Pincode = ""
        prtType = ""
        DRAmt = 0
        CRAmt = 0
        Balance = 0
        Tabref = 0
        remark = "0"
        Vatamt1 = 0
        Cashamt = 0
        mOpBank = ""
        VoucherNo = ""
        VoucherName = ""
        mop1 = ""
        MOVoucherNo = ""
        iFrom = ""
        MOmobileNo = ""

        ' The party name is stored in comment, not pname, so pname reaches the SMS builder still
        ' empty.
        comment = Table.Rows(0).Item("pname").ToString
        ' When the left join finds no party, pcode text is empty, CInt raises, the error is
        ' skipped, and pcode stays 0.
        pcode = CInt(Table.Rows(0).Item("pcode").ToString)
        phone1 = Table.Rows(0).Item("phone1").ToString
        phone2 = Table.Rows(0).Item("phone2").ToString
        phone3 = Table.Rows(0).Item("phone3").ToString
        address1 = Table.Rows(0).Item("address1").ToString
        address2 = Table.Rows(0).Item("address2").ToString
        address3 = Table.Rows(0).Item("address3").ToString
        city = Table.Rows(0).Item("city").ToString
        state = Table.Rows(0).Item("state").ToString
        bst = Table.Rows(0).Item("bstno").ToString
        cst = Table.Rows(0).Item("cstno").ToString
        contactperson = Table.Rows(0).Item("contactperson").ToString
        fax = Table.Rows(0).Item("faxno").ToString
        email = Table.Rows(0).Item("email").ToString
        dl = Table.Rows(0).Item("dlno").ToString
        Pincode = Table.Rows(0).Item("pincode").ToString
        ' Val reads the leading number, Format rounds to two decimals and CDbl converts back, e.g.
        ' "1234.567" becomes 1234.57. CRAmt is taken from the same dramount column.
        DRAmt = CDbl(Format(Val(Table.Rows(0).Item("dramount").ToString), "########0.00"))
        CRAmt = CDbl(Format(Val(Table.Rows(0).Item("dramount").ToString), "########0.00"))
        Balance = 0
        Tabref = 0
        remark = "0"
        Vatamt1 = 0
        Cashamt = 0
        mOpBank = Table.Rows(0).Item("mopbank").ToString
        VoucherNo = Table.Rows(0).Item("mopno").ToString
        Chqvalue = Table.Rows(0).Item("moppay").ToString
        ' The clear date is shown as dd/MM/yy, or as an empty string when it is NULL.
        If IsDBNull(Table.Rows(0).Item("cleardate")) Then
            ClearDate = ""
        Else
            ClearDate = Format(Table.Rows(0).Item("cleardate"), "dd/MM/yy")
        End If

        Dim mobile2send As String = String.Empty
        mobile2send = (MsgText)
        Dim mSelectionMode As Int16 = 0

        Dim taba As DataTable = New DataTable
        Dim tabParameter As DataTable = New DataTable
        ' Looks for a voucher SMS template whose text contains the <PARTYCURRENTBAL> placeholder;
        ' the balance is only looked up when such a row exists.
        upd = "select * from mailsmssetting where smsformname='voucher' and smsmessagetext like '%<PARTYCURRENTBAL>%'"
        data = New OleDbDataAdapter(upd, G_con1)
        data.Fill(taba)
        data.Dispose()

        upd = "select * from parameter"
        data = New OleDbDataAdapter(upd, G_con1)
        data.Fill(tabParameter)

        If taba.Rows.Count > 0 Then
            ' Asks ReturnBalance for the party's balance as of the day after the voucher date. A
            ' positive balance gets "Dr."; zero or negative is shown as its absolute value with
            ' "Cr.", e.g. -250.5 gives "250.50 Cr." and 0 gives "0.00 Cr.".
            Dim balAsOnDate = ReturnBalance(pcode, Table.Rows(0).Item("invdate").date.AddDays(1), 1, 1, Nothing, Nothing)
            If balAsOnDate > 0 Then
                VoucherCash = Format(balAsOnDate, "########0.00") & " Dr."
            ElseIf balAsOnDate <= 0 Then
                VoucherCash = Format(balAsOnDate * -1, "########0.00") & " Cr."
            End If
        End If
        Table.Dispose()
        tabParameter.Dispose()
        taba.Dispose()


        If WhatToDo = 0 Then
            Dim result As String = String.Empty
            ' Hands the gathered fields to the shared SMS builder under ADJ_TYPE.ADJ_VHR;
            ' VoucherNo fills two argument positions and makefile is forwarded unchanged.
            result = asSendSMSFromInvoices(ADJ_TYPE.ADJ_VHR, pcode, grno, prtType, VoucherNo, CStr(mOpDate), time, pname, comment, DRAmt, Balance, ExtraAmt, Vatamt1, Cashamt, CShort(flg1), "", mOpBank, iFrom, VoucherNo, 0.0, "", city, address1, address2, address3, phone1, phone2, phone3, state, Pincode, bst, cst, fax, email, dl, contactperson, "", "", VoucherName, MOmobileNo, MOVoucherNo, MOfrom, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "", makefile, 1, "", "", "", "", "", "")
            asSMSForVoucher = result
        End If
    End Function

#Region "Voucher"
    ''' <summary>
    ''' Blanking the party box also clears Text1, so no stale value from an earlier party selection
    ''' remains.
    ''' </summary>
    Private Sub txt_party_TextChanged(sender As Object, e As EventArgs) Handles txt_party.TextChanged
        If txt_party.Text.Trim = "" Then
            Text1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Shows the SMS settings dialog modally when rbSMS is checked, then the email settings dialog
    ''' when rbMail is checked.
    ''' </summary>
    Private Sub Command4_Click(sender As Object, e As EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim smsForm As Object = JK_FormSmsSetting
        If rbSMS.Checked = True Then
            JK_FormSmsSetting.ShowDialog()
        Else
            smsForm = ""
        End If

        Dim mailForm As Object = JK_FormEmailSetting
        If rbMail.Checked = True Then
            JK_FormEmailSetting.ShowDialog()
        Else
            mailForm = ""
        End If
    End Sub
    ''' <summary>
    ''' Enter (character 13) moves on through the shared KeyF helper.
    ''' </summary>
    Private Sub rbSMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rbSMS.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            KeyF(e)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves five output radio buttons, sending Enter to KeyF the same way.
    ''' </summary>
    Private Sub rbMail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rbMail.KeyPress, rbMailCSV.KeyPress, rbEWay.KeyPress, rbCSVFile.KeyPress, rbCsv.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            KeyF(e)
        End If
    End Sub

    ''' <summary>
    ''' KeyUp on this and each following control is forwarded to the shared Keyb helper.
    ''' </summary>
    Private Sub cmb_series_KeyUp(sender As Object, e As KeyEventArgs) Handles cmb_series.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub cmb_hqtr_KeyUp(sender As Object, e As KeyEventArgs) Handles cmb_hqtr.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub cmb_salesman_KeyUp(sender As Object, e As KeyEventArgs) Handles cmb_salesman.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txt_party_KeyUp(sender As Object, e As KeyEventArgs) Handles txt_party.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txtTime2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTime2.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Text4_KeyUp(sender As Object, e As KeyEventArgs) Handles Text4.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txtTime_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTime.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Text3_KeyUp(sender As Object, e As KeyEventArgs) Handles Text3.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub BtnOk_KeyUp(sender As Object, e As KeyEventArgs) Handles BtnOk.KeyUp
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Shared by three radio buttons. The file-format panel shows only while rbMail is checked, and
    ''' the grid is emptied so rows from another mode never remain. CheckedChanged fires on the
    ''' button being unchecked as well as the one being checked, so each call recolours only its
    ''' sender: cyan with the caption, minus its &amp; mnemonic, in lblSign, or back to the peach
    ''' default.
    ''' </summary>
    Private Sub Printbtn_CheckedChanged(sender As Object, e As EventArgs) Handles Printbtn.CheckedChanged, rbSMS.CheckedChanged, rbMail.CheckedChanged
        If rbMail.Checked Then
            pnlFileformat.Visible = True
        Else
            pnlFileformat.Visible = False
        End If
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        If sender.Checked = True Then
            lblSign.Text = sender.Text.Replace("&", "")
            sender.backcolor = Color.Cyan
        Else
            lblSign.Text = ""
            sender.backcolor = Color.FromArgb(255, 224, 192)
        End If
    End Sub

    ''' <summary>
    ''' A double click opens the party filter through RG_FilterPartyInvoice with argument 1.
    ''' </summary>
    Private Sub txt_party_DoubleClick(sender As Object, e As EventArgs) Handles txt_party.DoubleClick
        On Error Resume Next
        RG_FilterPartyInvoice(1)
    End Sub
#End Region
    ''' <summary>
    ''' Choosing e-way forces print type "Sale", moves focus to Text3 and shows the settings and
    ''' verify buttons. Leaving it clears the print type and hides both buttons.
    ''' </summary>
    Private Sub rbEWay_CheckedChanged(sender As Object, e As EventArgs) Handles rbEWay.CheckedChanged
        ClearEWayValidationWarning()
        EWayPanelHide(sender.text)
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        If sender.Checked = True Then
            cmb_PrintType.Text = "Sale"
            lblSign.Text = sender.Text.Replace("&", "")
            sender.backcolor = Color.Cyan
            Text3.Focus()
            btnSetting.Visible = True
            btnVerfy.Visible = True
        Else
            cmb_PrintType.Text = ""
            lblSign.Text = ""
            sender.backcolor = Color.FromArgb(255, 224, 192)
            btnSetting.Visible = False
            btnVerfy.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' On Enter in mail mode the allowed list is "PDF,CSV". A blank entry, or one not found in that
    ''' list such as "XLS", opens the selection window. An accepted entry such as "PDF" moves on
    ''' through KeyF.
    ''' </summary>
    Private Sub txtFileformate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFileformate.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            Dim grp As Object
            If rbMail.Checked Then
                grp = "PDF,CSV"
            End If
            If txtFileformate.Text.Trim = "" Or grp.ToUpper.Contains(txtFileformate.Text.Trim.ToUpper) = False Then
                Sk_SelectionwindowTx(txtFileformate, grp, "", BtnOk)
            Else
                KeyF(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check as Enter, but a valid entry just stays without moving focus.
    ''' </summary>
    Private Sub txtFileformate_DoubleClick(sender As Object, e As EventArgs) Handles txtFileformate.DoubleClick
        On Error Resume Next
        Dim grp As Object
        If rbMail.Checked Then
            grp = "PDF,CSV"
        End If
        If txtFileformate.Text.Trim = "" Or grp.ToUpper.Contains(txtFileformate.Text.Trim.ToUpper) = False Then
            Sk_SelectionwindowTx(txtFileformate, grp, "", BtnOk)
        End If
    End Sub
    ''' <summary>
    ''' Selecting all text on focus lets typing replace the whole format at once; the lime colour
    ''' marks the active box and is reset to white on leaving.
    ''' </summary>
    Private Sub txtFileformate_GotFocus(sender As Object, e As EventArgs) Handles txtFileformate.GotFocus
        On Error Resume Next
        txtFileformate.SelectAll()
        txtFileformate.BackColor = Color.Lime
    End Sub

    Private Sub txtFileformate_LostFocus(sender As Object, e As EventArgs) Handles txtFileformate.LostFocus
        On Error Resume Next
        txtFileformate.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Shared by rbCSVFile and rbCsv. Checking rbCsv also sends focus to cmb_PrintType. The output
    ''' folder display is refreshed on both check and uncheck.
    ''' </summary>
    Private Sub rbCSVFile_CheckedChanged(sender As Object, e As EventArgs) Handles rbCSVFile.CheckedChanged, rbCsv.CheckedChanged
        On Error Resume Next
        ExportToTallyPanelHide(sender.text)
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        If sender.Checked = True Then
            If rbCsv.Checked Then
                lblSign.Text = sender.Text.Replace("&", "")
                sender.backcolor = Color.Cyan
                cmb_PrintType.Focus()
            Else
                lblSign.Text = sender.Text.Replace("&", "")
                sender.backcolor = Color.Cyan
            End If
        Else
            cmb_PrintType.Text = ""
            lblSign.Text = ""
            sender.backcolor = Color.FromArgb(255, 224, 192)
        End If
        RefreshOutputFolderDisplay()
    End Sub

    ''' <summary>
    ''' Incremental grid search: Label14 holds the typed search text. Backspace removes its last
    ''' character ("ABC" becomes "AB") and is suppressed by setting KeyChar to Chr(0). The key is
    ''' then checked by JK_KeyValidateForSearch, appended in upper case, and the text handed to
    ''' SK_ResetgridtextProdSelWnd_Net with the grid and its data source.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView1.KeyPress
        On Error Resume Next
        Dim dt As Object
        Dim ColumnIndex As Object
        If e.KeyChar = Chr(8) Then
            e.KeyChar = Chr(0)
            dt = Len(Label14.Text)
            ' An empty search box jumps straight to validation, so Backspace on "" removes
            ' nothing.
            If dt > 0 Then
            Else
                GoTo ValidateKey
            End If

            dt = Len(Label14.Text) - 1

            CurText = Mid(Trim(Label14.Text), 1, CInt(dt))
            Label14.Text = Trim(CurText)
        End If
ValidateKey:
        JK_KeyValidateForSearch(e)
        Label14.Text = Label14.Text & UCase(e.KeyChar)

        If Label14.Text <> "" Then
            If ColumnIndex = -1 Then
                Call SK_ResetgridtextProdSelWnd_Net(DataGridView1, Label14, DataGridView1.CurrentCell.ColumnIndex, lblGridSearch2, DataGridView1.DataSource)
            Else
                Call SK_ResetgridtextProdSelWnd_Net(DataGridView1, Label14, ColumnIndex, lblGridSearch2, DataGridView1.DataSource)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking Select All ticks column 0 in every row. Unchecking assigns chktxt, which still
    ''' holds Nothing, to the same cells. EndEdit commits the values to the grid.
    ''' </summary>
    Private Sub chkSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelectAll.CheckedChanged
        On Error Resume Next

        Dim count As Object
        Dim chktxt As Object
        If chkSelectAll.Checked = True Then
            For count = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(count).Cells(0).Value = True
            Next
            DataGridView1.EndEdit()
        Else
            For count = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(count).Cells(0).Value = chktxt
            Next
            DataGridView1.EndEdit()
        End If
    End Sub
End Class
