' Implements the delete action for a transfer-out invoice on this form, plus focus and key
' handling for its delete button and a button that opens the invoice series master. The delete
' checks the party's DL number, reruns the previous-invoice check, runs TransferOutCheck and then
' asks the user to confirm. On confirmation it removes the invoice's receipts, journal, stock,
' other-info and both tax-detail sets, writes a user log and reloads the form. After either answer
' it exports the deleted-invoice XML, syncs stock and refreshes the last-invoice display.
Imports pmsCommonNet4
Imports PMSWNET.clsMain
Imports PmsSmEssNet4V2
Imports PmsEngToHinConverterNet4v2
Imports PmsSmEssReportNet4v2.clsReportSmEss
Imports PMSWNET.SK_G_Mod_Globalfunction
Imports DateFormatDll

Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

    Public WithEvents cmbSeriesName As ComboBox
    Public WithEvents Text78 As TextBox
    Public WithEvents Text6 As MaskedTextBox
    Public WithEvents Text5 As TextBox
    Public WithEvents Command17 As Button
    Public WithEvents Command2 As Button
    Public WithEvents Text14 As TextBox
    Public WithEvents cmdAddlInfo As Button

    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        ' Opens the invoice series master form, passing the series combo so it can be refreshed
        ' from there.
        SK_MasterForm(cmbSeriesName, SK_FrmInvseries,1)
    End Sub
    Private Sub Command17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Click
        On Error Resume Next
        Dim strInvNo, MsgName As String
        Dim resultOfValidate As Integer
        Dim resultOfCheck As Integer
        Dim message, strString, dltype, invnolist As String
        Dim style As MsgBoxStyle
        Dim response As Integer
        Dim PartyCode As Integer
        Dim prtyname As String
        ' The party code is the numeric part that Cutting1 leaves from the party text; Val gives 0
        ' if none remains.
        prtyname = Cutting1(TextParty.Text)
        PartyCode = Val(prtyname)

        resultOfValidate = asValidateDLNo(PartyCode, Text6.Text)
        ' Result 1 only warns and the delete goes on, while result 2 stops it and sends focus back
        ' to the party box.
        Select Case resultOfValidate
            Case 1
                MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
            Case 2
                MsgBox("Can not proceed with selected party!" & Chr(13) _
                             & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                TextParty.Focus()
                Return
        End Select

        ' This call can disable Command17, so the enabled check that follows decides whether the
        ' delete goes ahead.
        pmsessgballTransferout.SK_PrevMultiStrSnoDAOAll(Me, 0, Text5, "", "Invno", "", "transferout", pms.Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, 0, "", Handle.ToInt32, False)
        If Command17.Enabled = True Then
        Else
            Exit Sub
        End If
        resultOfCheck = TransferOutCheck(Me)
        ' A result of 2 from TransferOutCheck cancels the delete.
        If resultOfCheck = 2 Then Exit Sub
        MsgName = Me.Text
        style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        message = Command17.Text.Trim()
        ' Mid from position 2 drops the caption's first character, so a caption such as "&Delete"
        ' shows as "Delete !!!" above the question.
        strString = Space(4) + Mid(message, 2, message.Length) + " !!! " & Chr(13) & "Are You Sure ?"
        response = MsgBox(strString, style)
        Dim UsrLog As New List(Of PmsUtl.UserLogModel)
        If response = MsgBoxResult.Yes Then
            If Not Command2.Text = "&Accept" Then
                pmsessgballTransferout.JK_DeleteAll(Text5.Text, "transferout", Handle.ToInt32)
            End If
            If Command2.Text = "&Accept" Then
                strInvNo = Text5.Text
            Else
                strInvNo = Text5.Text
            End If
            ' The invoice number is quoted so it can be used as a string in the product lookup.
            dltype = "'" & strInvNo & "'"
            ' The product list is read before TransferOutDelete runs and is used later for the
            ' stock sync.
            invnolist = dmGetProductListFromDeletedInvoices(dltype, "TRANSFEROUTDETAIL", "invno")
            MoneyReceiptTransferOutFormAdd(Me, -1, 0, False, "C", "", "", "", "", 0, False)
            If useRefundAmountTout = True Then JournalReceiptTOUTFormAdd(Me, "DELETE")
            ' UsrLog is filled here and then passed to WriteUserlog on the next line.
            Call TransferOutDelete(Me, frmToutF5, "TOUT", UsrLog)
            PmsUtl.WriteUserlog("T. Sale Delete", strInvNo, "TOUT", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", UsrLog, 3, 3301)
            pmsessgballTransferout.JK_RejectAll(strInvNo, "transferout", Handle.ToInt32, 1, Nothing)
            If cmdAddlInfo.Visible = True Then Call asSaveOtherInfoForm(pmsFrmOtherInfoTout, Text5.Text, "TOUT", 2)
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_TOUT, "DELETE", "TOUT", Text5.Text, 0)
            pmsFrmTaxDetail_TOUT.Close()
            ' Each tax-detail form is closed and replaced with a new instance, so the next invoice
            ' starts with empty tax details.
            pmsFrmTaxDetail_TOUT = Nothing
            pmsFrmTaxDetail_TOUT = New pmsFrmTaxDetails
            pmsSaveModifyTaxDetails(frmToutF5.pmsFrmTaxDetail_RETURN, "DELETE", "TOUTRET", Text5.Text, 0)
            frmToutF5.pmsFrmTaxDetail_RETURN.Close()
            frmToutF5.pmsFrmTaxDetail_RETURN = Nothing
            frmToutF5.pmsFrmTaxDetail_RETURN = New pmsFrmTaxDetails
            asRemoveSaleStock()
            TransferOutLoad(Me, 1)
            ' TransferOutLoad resets the form, so the deleted number is put back into the invoice
            ' box.
            Text5.Text = strInvNo
        Else
            Me.Text = MsgName
            TextPrd.Focus()
        End If
        ' These exports run after either answer, because they sit outside the If block.
        Call dmCreateXmlFileForDeletedInvoices(strInvNo, "TRANSFEROUTDETAIL", "invno", "S")
        AutoExport.dmCreateCommonStockFileToSync("", invnolist)
        Call asLastInvGross.asShowLastFinishedInvoiceAndGross(pms.G_Con.ConnectionString, FLX1.Item(2), "TOUT", pms.LoginOperator, True)

        strInvNo = Nothing
        response = Nothing
        strString = Nothing
        message = Nothing
        style = Nothing
        MsgName = Nothing
        resultOfCheck = Nothing
        prtyname = Nothing
        invnolist = Nothing
        resultOfValidate = Nothing
    End Sub
    ''' <summary>
    ''' Entering the button recalculates totals and turns it red; leaving turns it lime again.
    ''' </summary>
    Private Sub Command17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Enter
        On Error Resume Next
        TransferOutCalTotal(Me)
        Command17.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command17.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            Text5.Focus()
        End If
    End Sub
    Private Sub Command17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command17.KeyPress
        On Error Resume Next
        ' Escape (code 27) sends focus back to the invoice number box, as Shift+PageUp does in
        ' KeyDown.
        If Asc(eventArgs.KeyChar) = 27 Then
            Text5.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Command17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Leave
        On Error Resume Next
        Command17.BackColor = System.Drawing.Color.Lime
    End Sub
End Class
