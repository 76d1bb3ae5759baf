' Shows one-line help in the status strip (tssMsg) for the print-layout fields of the form, and
' lets the user pick an invoice type whose numeric code drives the bill series panel and the saved
' RemarksStyle value. Each MouseHover handler writes a description of its field, and each
' MouseLeave handler puts back "Help". The invoice-type box uppercases typed letters and, on Enter
' or double-click, hands a fixed comma list of entry types to Sk_SelectionwindowTx.
' RK_BillControlAdd turns the checkboxes into -1/0 flags and writes one row into
' distributionparameter and one into distributionpara for the record name. It uses the shared
' G_con1 connection and chooses insert or update from the caption of the button passed in.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports DateFormatDll


Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles hover on both the caption label and the TextPageTotal box, so either control shows
    ''' the same text; TextPageTotal's leave event is handled separately further down rather than
    ''' here.
    ''' </summary>
    Private Sub Label83_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label83.MouseHover, TextPageTotal.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Total]==>>If Value= 1 Then Amount,Value=2 Then NetAmount,Value=3 Then Amount - Discount"
    End Sub
    ''' <summary>
    ''' Only the label's leave is wired here; the matching box resets the status text through
    ''' TextPageTotal_MouseLeave.
    ''' </summary>
    Private Sub Label83_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label83.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The Page End text lists two modes: 0 puts the footer at the page bottom and 1 puts it after
    ''' the last item.
    ''' </summary>
    Private Sub Label84_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label84.MouseHover, TextPageEnd.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page End]==>>Page End =0 Then Footer At Bootom of Page.,Page End = 1 Then Footer At End Of Item."
    End Sub
    ''' <summary>
    ''' Unlike the Page Total pair, one handler resets the text for both the label and its box.
    ''' </summary>
    Private Sub Label84_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label84.MouseLeave, TextPageEnd.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The checkbox has no separate caption label, so it carries its own hover and leave handlers.
    ''' </summary>
    Private Sub ChkboxPage2_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkboxPage2.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page 2]==>>To Set Two 2 Invoice In One Page."
    End Sub
    Private Sub ChkboxPage2_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkboxPage2.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label85 and TextPage2Position share this help, which applies when the two-invoices-per-page
    ''' option above is used.
    ''' </summary>
    Private Sub Label85_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label85.MouseHover, TextPage2Position.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page 2 Position]==>>Enter Column Position To DisPlay The Same Invoice Twice On A Page."
    End Sub
    Private Sub Label85_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label85.MouseLeave, TextPage2Position.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help text states this field takes a whole tab count, such as 1, 2 or 3.
    ''' </summary>
    Private Sub Label86_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label86.MouseHover, TextPage2PosLine.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page 2 Pos Line]==>>Number Value(e.g. 1,2,3……) For No Of Tab To Be Left Before Page2 Line Position."
    End Sub
    Private Sub Label86_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label86.MouseLeave, TextPage2PosLine.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Shares one help string between the carry-forward caption and its text box.
    ''' </summary>
    Private Sub Label87_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label87.MouseHover, TextPageC_FText.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page C_F Text]==>>Carry Forward Text By Default Print Default Message."
    End Sub
    Private Sub Label87_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label87.MouseLeave, TextPageC_FText.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Covers the brought-forward caption and box in the same way as the carry-forward pair above.
    ''' </summary>
    Private Sub Label88_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label88.MouseHover, TextPageB_FText.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page B_F Text]==>>Broad Forward Text By Default Print Default Message."
    End Sub
    Private Sub Label88_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label88.MouseLeave, TextPageB_FText.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help says values 2 and 3 add the continuation note with the page number in every footer.
    ''' </summary>
    Private Sub Label89_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label89.MouseHover, TextPageBreakStyle.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Break Style]==>>If Value Is 2 Or 3 Then At The Every Footer Of Print, It Will Display Page Continue Information With Current Page No. E.g Contd.. From #PageNumber."
    End Sub
    Private Sub Label89_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label89.MouseLeave, TextPageBreakStyle.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help names 1 and 2 as the values that print the break line.
    ''' </summary>
    Private Sub Label90_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label90.MouseHover, TextPageBreakLine.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Break Line]==>>If Value Is 1 or 2 Then Page Break Line Will Be Printed. (e.g. ------)."
    End Sub
    Private Sub Label90_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label90.MouseLeave, TextPageBreakLine.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help gives '-' as the character used when the box is left blank.
    ''' </summary>
    Private Sub Label91_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label91.MouseHover, TextPageBreakLineChar.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Break Line Char]==>>Enter Page Break Line Character To Be Printed For Page Break Line. If No Value Or Character Provided Then It Will Print - (Dash). User Can Enter # (Hash) etc..."
    End Sub
    Private Sub Label91_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label91.MouseLeave, TextPageBreakLineChar.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Hovering the header-size label or its box both show this text.
    ''' </summary>
    Private Sub Label81_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label81.MouseHover, TextPageHeaderSize.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Header Size]==>>Page Break Text (No OF Lines Of Page Break Header.)."
    End Sub
    ''' <summary>
    ''' The reset here runs without an On Error statement, unlike the handlers around it.
    ''' </summary>
    Private Sub Label81_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label81.MouseLeave, TextPageHeaderSize.MouseLeave
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label76 is paired with TextTotalMidLineSpace.
    ''' </summary>
    Private Sub Label76_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label76.MouseHover, TextTotalMidLineSpace.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Total Mid Line Space]==>>Space Of No Of Product In Middle."
    End Sub
    Private Sub Label76_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label76.MouseLeave, TextTotalMidLineSpace.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label78 is paired with TextProdLineSpace.
    ''' </summary>
    Private Sub Label78_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label78.MouseHover, TextProdLineSpace.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Prod Line Space]==>>Product Wise Space In Print."
    End Sub
    Private Sub Label78_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label78.MouseLeave, TextProdLineSpace.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help describes this number as how many times the line character is repeated.
    ''' </summary>
    Private Sub Label79_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label79.MouseHover, TextProdLineSize.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Prod Line Size]==>>Enter Number To Be Repeated Line Charecter e.g. - (Dash)."
    End Sub
    Private Sub Label79_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label79.MouseLeave, TextProdLineSize.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Covers the vertical-line checkbox alone; its size setting has its own pair below.
    ''' </summary>
    Private Sub ChkboxVerticleLine_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkboxVerticleLine.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Verticle Line]==>>Print Line BetWeen Product In Vertical."
    End Sub
    Private Sub ChkboxVerticleLine_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkboxVerticleLine.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label77 is paired with TextVerticleLineSize.
    ''' </summary>
    Private Sub Label77_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label77.MouseHover, TextVerticleLineSize.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Verticle Line Size]==>>Line After No Of Product."
    End Sub
    Private Sub Label77_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label77.MouseLeave, TextVerticleLineSize.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label80 is paired with TextExtraLines.
    ''' </summary>
    Private Sub Label80_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label80.MouseHover, TextExtraLines.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Extra Lines]==>>No Of Line In The End Of Footer."
    End Sub
    Private Sub Label80_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label80.MouseLeave, TextExtraLines.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help shows DD/MM/YY as the expected pattern for this field.
    ''' </summary>
    Private Sub Label44_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label44.MouseHover, TextExpToPrintFormat.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Exp To Print Format]==>>Exp To Print Format==>DD/MM/YY"
    End Sub
    Private Sub Label44_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label44.MouseLeave, TextExpToPrintFormat.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The hover is wired to both Label45 and TextNetRatePrintSize, but only the text box has a
    ''' leave handler, so leaving the label keeps this message showing.
    ''' </summary>
    Private Sub Label45_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label45.MouseHover, TextNetRatePrintSize.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Net Rate Print Size]==>>If NetSaleRate= True Then The Value NetSaLeRate Else NetRatePrintSize = 7(Default VALUE.)"

    End Sub
    ''' <summary>
    ''' Resets the status text for the net-rate size box that Label45_MouseHover also covers.
    ''' </summary>
    Private Sub TextNetRatePrintSize_MouseLeave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TextNetRatePrintSize.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' This is the leave counterpart for the TextPageTotal hover wired into Label83_MouseHover.
    ''' </summary>
    Private Sub TextPageTotal_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPageTotal.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Runs on every edit of the invoice-type box, so each keystroke clears and rebinds the bill
    ''' series list. The panel is shown when the code from RK_getBillcode is non-empty. Any error
    ''' jumps to Err_Renamed, which resumes at the line after the one that failed.
    ''' </summary>
    Private Sub TextInvoiceType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextInvoiceType.TextChanged
        On Error GoTo Err_Renamed
        Dim varBillString As String = String.Empty
        Dim varBillstr1 As String = String.Empty
        Dim varBillstr2 As String = String.Empty
        ' The result of mkm_getDosPrint is kept in varBillString and not used by the rest of this
        ' handler.
        varBillString = mkm_getDosPrint(Trim(TextInvoiceType.Text))
        varBillstr2 = RK_getBillcode(TextInvoiceType.Text)
        varBillstr1 = mkm_getBillType(Trim(TextInvoiceType.Text))
        ' Replaces the mkm_getBillType result with the code from RK_getBillcode, so only that code
        ' decides the branch below.
        varBillstr1 = varBillstr2
        ' Clearing the list first keeps entries from an earlier invoice type out of the rebound or
        ' hidden list.
        billseriese_combo.Items.Clear()
        ' An empty code hides Frame4 and resets the series text and default checkbox, so no stale
        ' series stays selected.
        If varBillstr1 = "" Then
            Frame4.Visible = False
            billseriese_combo.Text = ""
            default_checkbox.CheckState = CheckState.Unchecked
        Else
            ' Binds the series list from the raw box text, not the trimmed code, before the frame
            ' is made visible.
            mkm_bindBillSeries(TextInvoiceType.Text)
            Frame4.Visible = True
        End If

        varBillString = Nothing
        varBillstr1 = Nothing
        Exit Sub
Err_Renamed:

        Resume Next
    End Sub
    ''' <summary>
    ''' Uppercases letters as they are typed so the box matches the uppercase names used by
    ''' checkEntrytype and RK_getBillcode. Enter (character 13) opens the selection list.
    ''' </summary>
    Private Sub TextInvoiceType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextInvoiceType.KeyPress
        On Error GoTo Err_Renamed
        Dim BillArray As String = String.Empty
        ' Character codes 97 to 122 are 'a' to 'z'; for example 'a' (97) becomes 'A' (65), while
        ' digits and other keys pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' checkEntrytype gets the trimmed, uppercased text, so " sale " is tested as "SALE".
            If TextInvoiceType.Text.Trim <> "" Or checkEntrytype(CStr(TextInvoiceType.Text.Trim.ToUpper)) = False Then
                ' This list must stay in step with checkEntrytype and TextInvoiceType_DoubleClick,
                ' which hold the same names in the same order.
                BillArray = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE,TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE,VOUCHER,JOURNAL,MJOURNAL"
                ' TextReCordName is passed along with the target box and the window title "Invoice
                ' Type".
                Call Sk_SelectionwindowTx(TextInvoiceType, BillArray, "Invoice Type", TextReCordName)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        Exit Sub
Err_Renamed:

        Resume Next
    End Sub
    ''' <summary>
    ''' Returns True only when txt exactly equals one of the listed names. ArrayList.Contains
    ''' compares strings case-sensitively and in full, so "Sale" or "SALE " gives False unless the
    ''' caller uppercases and trims first. On an error the handler resumes, and the Boolean result
    ''' keeps its default of False.
    ''' </summary>
    Function checkEntrytype(ByVal txt As String) As Boolean
        On Error GoTo Err_Renamed
        Dim EntryTypeArray As String = String.Empty
        Dim arryList As New ArrayList
        Dim tokens As String()
        Dim blBill As Boolean

        ' The names DEBITNOTE, BILLCOLLECTION, COMMISSION and CLAIM have codes in RK_getBillcode
        ' but are not in this list, so they fail this check.
        EntryTypeArray = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE,TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE,VOUCHER,JOURNAL,MJOURNAL"
        ' Splitting on commas gives one token per name; the string has no spaces, so tokens need
        ' no trimming.
        tokens = Split(EntryTypeArray, ",")
        arryList.AddRange(tokens)
        blBill = arryList.Contains(txt)
        checkEntrytype = blBill
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Double-click opens the same selection window as Enter does, without first checking the
    ''' current text.
    ''' </summary>
    Private Sub TextInvoiceType_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TextInvoiceType.DoubleClick
        On Error Resume Next
        Dim BillArray As String = String.Empty
        BillArray = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE,TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE,VOUCHER,JOURNAL,MJOURNAL"
        Call Sk_SelectionwindowTx(TextInvoiceType, BillArray, "Invoice Type", TextReCordName)
    End Sub
    ''' <summary>
    ''' Saves the form's print settings under RecName. "&amp;Accept" inserts new rows, "&amp;Modify"
    ''' updates existing ones, and any other caption leaves both SQL strings empty. The function
    ''' declares no return type and assigns no result, so callers receive Nothing.
    ''' </summary>
    Function RK_BillControlAdd(ByVal RecName As String, ByVal btnMod As String)
        On Error Resume Next
        Dim SqlInsert As String = String.Empty
        Dim SqlInsert1 As String = String.Empty
        Dim cmd As New OleDbCommand
        Dim cmd1 As New OleDbCommand

        Dim varBillstr As String = String.Empty
        ' These flags hold -1 for a checked box and 0 for an unchecked one, the VB True/False
        ' integer convention, before they are written as integers.
        Dim pHead, AL_printdisc, nettotal As Integer
        Dim QWP, nettotwithoutrupeesdiscount As Integer
        Dim amtontax As Integer
        Dim multimrp As Integer
        Dim productmultiline As Integer
        AL_printdisc = 0
        nettotal = 0
        QWP = 0
        pHead = 0
        nettotwithoutrupeesdiscount = 0
        amtontax = 0
        multimrp = 0
        productmultiline = 0

        ' G_con1 is created from pms.ADOStrcnn on first use and opened if closed; it is left open
        ' afterwards for later calls to reuse.
        If G_con1 Is Nothing Then
            G_con1 = New OleDbConnection
            G_con1.ConnectionString = pms.ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If


        If CheckBoxProductHeader.Checked = True Then
            pHead = -1
        Else
            pHead = 0
        End If
        If ChkboxQtyWithPack.Checked = True Then
            QWP = -1
        Else
            QWP = 0
        End If
        If ChkboxDiscountAddLessPrint.Checked = True Then
            AL_printdisc = -1
        Else
            AL_printdisc = 0
        End If
        If ChkboxNetRateWithoutRupeesDiscount.Checked = True Then
            nettotwithoutrupeesdiscount = -1
        Else
            nettotwithoutrupeesdiscount = 0
        End If
        If ChkboxNetTotal.Checked = True Then
            nettotal = -1
        Else
            nettotal = 0
        End If
        If ChkboxProductMultiLine.Checked = True Then
            productmultiline = -1
        Else
            productmultiline = 0
        End If

        If ChkboxAmountOnTax.Checked = True Then
            amtontax = -1
        Else
            amtontax = 0
        End If

        If ChkboxMultiMRP.Checked = True Then
            multimrp = -1
        Else
            multimrp = 0
        End If

        ' The bill code string is stored in RemarksStyle through Val, so "QUOTATION" gives "310",
        ' which is written as 310, and a blank or unknown type is written as 0.
        varBillstr = RK_getBillcode(TextInvoiceType.Text)

        If btnMod = "&Accept" Then
            ' Both inserts list their columns in the same order as the Parameters.Add calls below.
            ' OleDb binds these placeholders by position, not by name.
            SqlInsert = "Insert into distributionparameter (RemarksStyle,invoiceprintno,pheadertype,pagelength,productheader,Productorder,expdateformat,Qtywithpack,DisALPrint,NetwithoutRS,Nettotal,Amountontax,Multimrp,recordname) values(@RemarksStyle, @invoiceprintno,@pheadertype,@pagelength,@productheader,@Productorder,@expdateformat,@Qtywithpack,@DisALPrint,@NetwithoutRS,@Nettotal,@Amountontax,@Multimrp,@recordname)"
            SqlInsert1 = "Insert into distributionpara (ProdCompType,QtyFormat,expToprintformat,NetRatePrintSize,Productmultiline,recordname) values(@ProdCompType,@QtyFormat,@expToprintformat,@NetRatePrintSize,@Productmultiline,@recordname)"
        ElseIf btnMod = "&Modify" Then
            Dim tmpdbt As New DataTable
            SqlInsert = "Update distributionparameter Set RemarksStyle=@RemarksStyle,invoiceprintno=@invoiceprintno,pheadertype=@pheadertype,[pagelength]=@pagelength,productheader=@productheader,Productorder=@Productorder,expdateformat=@expdateformat,Qtywithpack=@Qtywithpack,DisALPrint=@DisALPrint,NetwithoutRS=@NetwithoutRS,Nettotal=@Nettotal,Amountontax=@Amountontax,Multimrp=@Multimrp Where recordname=@recordname"
            ' The probe builds its SQL by hand and doubles each apostrophe, so a name like A'1
            ' becomes 'A''1'. It keys on TextReCordName.Text.Trim, while the writes below key on
            ' RecName, so a missing row is only created for RecName when the two values match.
            SqlInsert1 = "Select recordname from distributionpara Where recordname='" & Replace(TextReCordName.Text.Trim, "'", "''") & "'"
            tmpdbt = pmsFillDataTable(SqlInsert1, ADOStrcnn)
            If tmpdbt.Rows.Count > 0 Then
                ' A row whose recordname reads back as empty is treated like a missing row, and a
                ' fresh row carrying the name is inserted.
                If tmpdbt.Rows(0).Item("recordname").ToString = "" Then
                    SqlInsert1 = "insert into distributionpara(recordname) values(@recordname)"
                    cmd1 = New OleDbCommand(SqlInsert1, G_con1)
                    cmd1.Parameters.Add("@recordname", OleDbType.VarChar).Value = TextReCordName.Text.Trim
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                End If
            Else
                ' No matching row: insert a bare row holding only recordname, which the UPDATE
                ' below then fills.
                SqlInsert1 = "insert into distributionpara(recordname) values(@recordname)"
                cmd1 = New OleDbCommand(SqlInsert1, G_con1)
                cmd1.Parameters.Add("@recordname", OleDbType.VarChar).Value = TextReCordName.Text.Trim
                cmd1.ExecuteNonQuery()
                cmd1.Dispose()
            End If

            ' The update sets the five print columns and leaves recordname as the WHERE key, which
            ' takes the last positional parameter.
            SqlInsert1 = "Update distributionpara Set ProdCompType=@ProdCompType,QtyFormat=@QtyFormat,expToprintformat=@expToprintformat,NetRatePrintSize=@NetRatePrintSize,Productmultiline=@Productmultiline Where recordname=@recordname"
        End If

        ' Both commands are built only after the SQL strings are settled, since cmd1 may have been
        ' reused for the row-creating insert above.
        cmd = New OleDbCommand(SqlInsert, G_con1)
        cmd1 = New OleDbCommand(SqlInsert1, G_con1)

        ' The next fourteen parameters must stay in this order, matching the placeholder order in
        ' both the INSERT and the UPDATE of distributionparameter, with @recordname last.
        cmd.Parameters.Add("@RemarksStyle", OleDbType.Integer).Value = Val(CStr(varBillstr))
        cmd.Parameters.Add("@invoiceprintno", OleDbType.Integer).Value = Val(CStr(TextInvoicePrintNo.Text))
        cmd.Parameters.Add("@pheadertype", OleDbType.Integer).Value = Val(CStr(TextPHeaderType.Text))
        cmd.Parameters.Add("@pagelength", OleDbType.Integer).Value = Val(CStr(TextPageLength.Text))
        cmd.Parameters.Add("@productheader", OleDbType.Integer).Value = Val(pHead)
        cmd.Parameters.Add("@Productorder", OleDbType.Integer).Value = Val(CStr(TextProductOrder.Text))
        ' The expiry date format is stored as entered, without trimming, unlike QtyFormat below.
        cmd.Parameters.Add("@expdateformat", OleDbType.VarChar).Value = TextExpDateFormat.Text
        cmd.Parameters.Add("@Qtywithpack", OleDbType.Integer).Value = Val(QWP)
        cmd.Parameters.Add("@DisALPrint", OleDbType.Integer).Value = Val(AL_printdisc)
        cmd.Parameters.Add("@NetwithoutRS", OleDbType.Integer).Value = Val(nettotwithoutrupeesdiscount)
        cmd.Parameters.Add("@Nettotal", OleDbType.Integer).Value = Val(nettotal)
        cmd.Parameters.Add("@Amountontax", OleDbType.Integer).Value = Val(amtontax)
        cmd.Parameters.Add("@Multimrp", OleDbType.Integer).Value = Val(multimrp)
        cmd.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' distributionparameter is written before distributionpara, and with On Error Resume Next
        ' a failure here does not stop the second write.
        cmd.ExecuteNonQuery()
        cmd.Dispose()


        ' These six parameters follow the placeholder order of the distributionpara INSERT and
        ' UPDATE, with @recordname again last.
        cmd1.Parameters.Add("@ProdCompType", OleDbType.Integer).Value = Val(CStr(TextProdCompType.Text))
        cmd1.Parameters.Add("@QtyFormat", OleDbType.VarChar).Value = TextQtyFormat.Text.Trim
        cmd1.Parameters.Add("@expToprintformat", OleDbType.VarChar).Value = TextExpToPrintFormat.Text
        ' Val turns a non-numeric or blank size into 0, which is then stored.
        cmd1.Parameters.Add("@NetRatePrintSize", OleDbType.Integer).Value = Val(CStr(TextNetRatePrintSize.Text))
        cmd1.Parameters.Add("@Productmultiline", OleDbType.Integer).Value = Val(productmultiline)
        cmd1.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        cmd1.ExecuteNonQuery()
        cmd1.Dispose()

    End Function
    ''' <summary>
    ''' Maps an invoice type name to its numeric code as a string. Matching is exact and
    ''' case-sensitive, and both blank and unmatched names give "0", so the result is never empty.
    ''' For example "SALE" gives "11", "GODOWNTRANSFER" gives "39" and "Sale" gives "0". billType is
    ''' passed ByRef but is only read.
    ''' </summary>
    Function RK_getBillcode(ByRef billType As String) As String
        On Error Resume Next
        ' The default of "" is replaced by a value in every branch below, including the Else.
        RK_getBillcode = ""
        If (billType = "") Then
            RK_getBillcode = "0"
        ElseIf (billType = "SALE") Then
            RK_getBillcode = "11"
        ElseIf (billType = "PACKINGSLIP") Then
            RK_getBillcode = "12"
        ElseIf (billType = "SALEORDER") Then
            RK_getBillcode = "13"
        ElseIf (billType = "SAMPLE") Then
            RK_getBillcode = "14"
        ElseIf (billType = "MONEYRECEIPT") Then
            RK_getBillcode = "15"
        ElseIf (billType = "PURCHASE") Then
            RK_getBillcode = "21"
        ElseIf (billType = "CHALLAN") Then
            RK_getBillcode = "22"
        ElseIf (billType = "ORDERFORM") Then
            RK_getBillcode = "24"
        ElseIf (billType = "CREDITNOTE") Then
            RK_getBillcode = "31"
        ElseIf (billType = "TRANSFERIN") Then
            RK_getBillcode = "32"
        ElseIf (billType = "TRANSFEROUT") Then
            RK_getBillcode = "33"
        ElseIf (billType = "REPLACEIN") Then
            RK_getBillcode = "34"
        ElseIf (billType = "REPLACEOUT") Then
            RK_getBillcode = "35"
        ElseIf (billType = "SHORTAGE") Then
            RK_getBillcode = "36"
        ElseIf (billType = "SURPLUS") Then
            RK_getBillcode = "37"
        ElseIf (billType = "BREAKAGE") Then
            RK_getBillcode = "38"
        ElseIf (billType = "GODOWNTRANSFER") Then
            RK_getBillcode = "39"
        ElseIf (billType = "QUOTATION") Then
            ' From here the 3-prefixed codes run past 39 as 310, 311, 312 and 313 instead of
            ' carrying into another digit.
            RK_getBillcode = "310"
        ElseIf (billType = "HOLD") Then
            RK_getBillcode = "311"
        ElseIf (billType = "RELEASE") Then
            RK_getBillcode = "312"
        ElseIf (billType = "DEBITNOTE") Then
            ' DEBITNOTE, BILLCOLLECTION, COMMISSION and CLAIM have codes here but are not offered
            ' by the selection list or accepted by checkEntrytype.
            RK_getBillcode = "313"
        ElseIf (billType = "VOUCHER") Then
            RK_getBillcode = "51"
        ElseIf (billType = "JOURNAL") Then
            RK_getBillcode = "52"
        ElseIf (billType = "MJOURNAL") Then
            RK_getBillcode = "53"
        ElseIf (billType = "BILLCOLLECTION") Then
            RK_getBillcode = "18"
        ElseIf (billType = "COMMISSION") Then
            RK_getBillcode = "61"
        ElseIf (billType = "CLAIM") Then
            RK_getBillcode = "620"
        Else
            RK_getBillcode = "0"
        End If

    End Function
End Class
