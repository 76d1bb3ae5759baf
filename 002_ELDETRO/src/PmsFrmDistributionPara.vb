' The Barcode settings on this form get a Zebra template-file field and an optional designer
' dialog, and the designer's saved layout is copied into the form's checkboxes and position and
' size boxes. OpenBarcodeRecord runs ConfigureBarcodeTemplateField, which calls
' ConfigureBarcodeDesignerButton; a click on that button opens PmsZebraLabelDesigner, and an
' accepted layout goes through ApplyZebraDesignerLayout and then ApplyZebraDesignerField once per
' label field. The barcodeDesignerButton field is the only state these methods share, and it stops
' the button from being built twice. The remaining handlers show context help in the tssMsg status
' text while the pointer is over a control, and ask for confirmation before the form closes.
Imports System.ComponentModel
Imports System.IO
Imports MANTRA.MFS100
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls hold the Windows-report barcode page setup: file name, invoice type, paper
    ''' width and height, the four margins, a custom paper size and margin switch, and landscape or
    ''' portrait orientation.
    ''' </summary>
    Public WithEvents TxtWinRptBarCodeFileName As System.Windows.Forms.TextBox
    Public WithEvents Label169 As System.Windows.Forms.Label
    Public WithEvents Label170 As System.Windows.Forms.Label
    Public WithEvents TxtWinRptBarCodeInvoiceType As System.Windows.Forms.TextBox
    Public WithEvents Panel34 As System.Windows.Forms.Panel
    Public WithEvents TxtWinRptBarCodeWidth As System.Windows.Forms.TextBox
    Public WithEvents TxtWinRptBarCodeHeight As System.Windows.Forms.TextBox
    Public WithEvents Label171 As System.Windows.Forms.Label
    Public WithEvents Label172 As System.Windows.Forms.Label
    Public WithEvents Panel35 As System.Windows.Forms.Panel
    Public WithEvents Label173 As System.Windows.Forms.Label
    Public WithEvents TxtWinRptBarCodeRight As System.Windows.Forms.TextBox
    Public WithEvents TxtWinRptBarCodeLeft As System.Windows.Forms.TextBox
    Public WithEvents TxtWinRptBarCodeBottom As System.Windows.Forms.TextBox
    Public WithEvents TxtWinRptBarCodeTop As System.Windows.Forms.TextBox
    Public WithEvents Label174 As System.Windows.Forms.Label
    Public WithEvents Label175 As System.Windows.Forms.Label
    Public WithEvents Label176 As System.Windows.Forms.Label
    Public WithEvents Label177 As System.Windows.Forms.Label
    Public WithEvents ChkWinRptBarCodeCustomPaperSizeAndPageMargin As System.Windows.Forms.CheckBox
    Public WithEvents RdbWinRptBarCodeLandScape As System.Windows.Forms.RadioButton
    Public WithEvents RdbWinRptBarCodePortrait As System.Windows.Forms.RadioButton
    Public WithEvents Label178 As System.Windows.Forms.Label
    Public WithEvents Panel36 As System.Windows.Forms.Panel
    Public WithEvents Label179 As System.Windows.Forms.Label
    Public WithEvents Label180 As System.Windows.Forms.Label

    ''' <summary>
    ''' TxtLine1 is reused as the Zebra PRN template path, and its label and tooltip are changed to
    ''' match. The method can run more than once, because SetToolTip replaces the earlier tooltip
    ''' and the button setup returns early once the button exists.
    ''' </summary>
    Private Sub ConfigureBarcodeTemplateField()
        Label18.Text = "Template File"
        ToolTip1.SetToolTip(
            TxtLine1,
            "Enter the Zebra PRN template file relative to the PMS folder. Example: \\ZebraTemplates\\MyLabel.prn")
        ConfigureBarcodeDesignerButton()
    End Sub

    Private Sub ConfigureBarcodeDesignerButton()
        ' Without this guard, every call to OpenBarcodeRecord would add another button to the tab
        ' and attach another Click handler, so one click would open the designer several times.
        If barcodeDesignerButton IsNot Nothing Then Exit Sub

        barcodeDesignerButton = New System.Windows.Forms.Button()
        barcodeDesignerButton.Name = "BtnBarcodeDesigner"
        barcodeDesignerButton.Text = "Zebra &Designer"
        barcodeDesignerButton.BackColor = System.Drawing.Color.Cyan
        barcodeDesignerButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        barcodeDesignerButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        ' The template box is narrowed to 320 pixels so that it does not run under the button
        ' placed beside it at x = 435.
        TxtLine1.Width = 320
        barcodeDesignerButton.Location = New System.Drawing.Point(435, 59)
        barcodeDesignerButton.Size = New System.Drawing.Size(140, 24)
        ToolTip1.SetToolTip(
            barcodeDesignerButton,
            "Create or edit an independent Zebra PRN template, then apply its line positions to this record.")
        ' The button is created at run time and is not declared WithEvents, so its Click handler
        ' has to be attached here; the guard above ensures this happens only once.
        AddHandler barcodeDesignerButton.Click, AddressOf BtnBarcodeDesigner_Click

        TabPage11.Controls.Add(barcodeDesignerButton)
        ' BringToFront draws the new button above any design-time control on TabPage11 that covers
        ' the same spot.
        barcodeDesignerButton.BringToFront()
    End Sub

    ''' <summary>
    ''' The designer is given the trimmed template path currently in TxtLine1 so it can open that
    ''' file for editing. The form's controls change only when the dialog returns OK and also
    ''' supplies a SavedLayout; Cancel or a Nothing layout leaves the form as it was.
    ''' </summary>
    Private Sub BtnBarcodeDesigner_Click(sender As Object, e As EventArgs)
        Dim designer As PmsZebraLabelDesigner = Nothing
        ' Any error while the designer is created, loaded, shown or applied jumps to errPart1. An
        ' error partway through ApplyZebraDesignerLayout leaves the fields assigned before it in
        ' place.
        On Error GoTo errPart1
        designer = New PmsZebraLabelDesigner()
        designer.LoadReferencedTemplate(TxtLine1.Text.Trim())
        If designer.ShowDialog(Me) = DialogResult.OK AndAlso
        designer.SavedLayout IsNot Nothing Then
            ApplyZebraDesignerLayout(designer.SavedLayout)
            MsgBox(
                "Zebra PRN saved. Review the generated line positions, then press Accept/Modify to save this Barcode record.",
                MsgBoxStyle.Information,
                "Zebra PRN Designer")
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' explicitly on this success path.
        designer.Dispose()
        Exit Sub
errPart1:
        ' designer is still Nothing here if its constructor raised the error, which is why it is
        ' tested before Dispose.
        If designer IsNot Nothing Then designer.Dispose()
        MsgBox(
            "Zebra Designer could not be opened: " & Err.Description,
            MsgBoxStyle.Exclamation,
            "Zebra PRN Designer")
    End Sub

    ''' <summary>
    ''' This only fills controls and does not store the record; the message box that follows asks
    ''' the user to press Accept/Modify. The designer's Barcode field is mapped to the serial-number
    ''' controls (ChkSno, txtSnoCol). Only Product, Batch, Mfg and ProductCode also receive a
    ''' print-size box.
    ''' </summary>
    Private Sub ApplyZebraDesignerLayout(layout As PmsZebraDesignerResult)
        TxtLine1.Text = layout.RelativeTemplateFile

        ApplyZebraDesignerField(layout.Barcode, ChkSno, txtSnoCol)
        ApplyZebraDesignerField(layout.Product, Chkproduct, Txtproductcol, TxtProductPrintSize)
        ApplyZebraDesignerField(layout.Batch, ChkBatch, TxtBatchCol, txtBatchPrintSize)
        ApplyZebraDesignerField(layout.Mfg, ChkMfg, TxtMfgCol, TxtMfgPrintSize)
        ApplyZebraDesignerField(layout.Quantity, ChkQty, TxtQtyCol)
        ApplyZebraDesignerField(layout.Mrp, ChkMrp, TxtMrpCol)
        ApplyZebraDesignerField(layout.SaleRate, ChkSaleRate, TxtSaleRateCol)
        ApplyZebraDesignerField(layout.TradeRate, ChkTradeRate, TxtTradeRateCol)
        ApplyZebraDesignerField(layout.ProductCode, ChkProductCode, TxtProductCodeCol, TxtProductCodePrintSize)
        ApplyZebraDesignerField(layout.ExpDate, ChkExpDate, TxtExpDateCol)

        ' A manufacturing style of "2" overwrites whatever was there before. The expiry format is
        ' set to "MM/yy" only when the box is blank, so an existing format is kept.
        If layout.Mfg.Enabled Then TxtMfgStyle.Text = "2"
        If layout.ExpDate.Enabled AndAlso TxtExpDateFormat.Text.Trim() = "" Then TxtExpDateFormat.Text = "MM/yy"

        TxtLine1.Focus()
    End Sub

    ''' <summary>
    ''' The checkbox mirrors Enabled. An enabled field writes its PmsLine into the position box and
    ''' its MaxCharacters into the size box; for example, Enabled = True, PmsLine = 3 and
    ''' MaxCharacters = 20 give a checked box, "3" and "20". A disabled field clears both boxes, so
    ''' positions from an earlier layout cannot remain beside an unchecked box.
    ''' </summary>
    Private Sub ApplyZebraDesignerField(designField As PmsZebraDesignerField,
                                        enabledControl As CheckBox,
                                        positionControl As TextBox,
                                        Optional sizeControl As TextBox = Nothing)
        enabledControl.Checked = designField.Enabled
        If designField.Enabled Then
            positionControl.Text = designField.PmsLine.ToString()
            If sizeControl IsNot Nothing Then
                sizeControl.Text = designField.MaxCharacters.ToString()
            End If
        Else
            positionControl.Text = ""
            If sizeControl IsNot Nothing Then
                sizeControl.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' This public entry point prepares the template field and designer button before showing the
    ''' record. recordName must not be Nothing, because Trim is called on it.
    ''' </summary>
    Public Sub OpenBarcodeRecord(recordName As String)
        ConfigureBarcodeTemplateField()
        ' Index 2 selects the third tab before the record name is filled in and focused.
        TabControl1.SelectedIndex = 2
        TxtBarCodeRecordName.Text = recordName.Trim()
        TxtBarCodeRecordName.Focus()
    End Sub

    ''' <summary>
    ''' Each hover and leave pair follows the same pattern: the hover writes a bracketed field name
    ''' and an explanation into tssMsg, and the leave restores "Help". Here both the label and its
    ''' text box raise the events, so the help shows over either one. On Error Resume Next ignores
    ''' any failure in setting the status text.
    ''' </summary>
    Private Sub Label35_MouseHover(sender As Object, e As EventArgs) Handles TextInvoicePrintNo.MouseHover, Label35.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Invoice Print No]=>Bill Print Style"
    End Sub
    Private Sub Label35_MouseLeave(sender As Object, e As EventArgs) Handles TextInvoicePrintNo.MouseLeave, Label35.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub Label38_MouseHover(sender As Object, e As EventArgs) Handles TextProductOrder.MouseHover, Label38.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product Order]==>To Show Which Type Order Of Product. Exp==>Order By Product Name,Order By Product Pno,Order By Godown Name etc…"
    End Sub
    Private Sub Label38_MouseLeave(sender As Object, e As EventArgs) Handles TextProductOrder.MouseLeave, Label38.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub Label40_MouseHover(sender As Object, e As EventArgs) Handles TextPHeaderType.MouseHover, Label40.MouseHover
        On Error Resume Next
        tssMsg.Text = "[P.Header Type]==>Bill Will Be Print In Normal Print/Graphics Print"
    End Sub
    Private Sub Label40_MouseLeave(sender As Object, e As EventArgs) Handles TextPHeaderType.MouseLeave, Label40.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub Label43_MouseHover(sender As Object, e As EventArgs) Handles TextProdCompType.MouseHover, Label43.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Prod Comp Type]==>To Show partyName,PartyReferenceName,PartyPrintName"
    End Sub
    Private Sub Label43_MouseLeave(sender As Object, e As EventArgs) Handles TextProdCompType.MouseLeave, Label43.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub Label46_MouseHover(sender As Object, e As EventArgs) Handles TextPageLength.MouseHover, Label46.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Length]==>To Define Paper Print Size EXP.72-Full Page,36-Half Page."
    End Sub
    Private Sub Label46_MouseLeave(sender As Object, e As EventArgs) Handles TextPageLength.MouseLeave, Label46.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Only a Yes answer closes the form; No leaves it open with nothing changed.
    ''' </summary>
    Private Sub Button3Close_Click(sender As System.Object, e As System.EventArgs) Handles Button3Close.Click
        On Error Resume Next
        Dim bReply As MsgBoxResult = MsgBox("Close ???" & vbCr & "Are you Sure ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
        If bReply = MsgBoxResult.Yes Then
            Me.Close()
        End If
        bReply = Nothing
    End Sub

    ''' <summary>
    ''' The checkbox help handlers are each wired to a single control, and otherwise follow the same
    ''' hover and leave pattern as the label pairs above.
    ''' </summary>
    Private Sub CheckBoxProductHeader_MouseHover(sender As Object, e As EventArgs) Handles CheckBoxProductHeader.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product Header]==>If Product Header True Then Bill Will Be Print in Normal or Graphics Print."
    End Sub
    Private Sub CheckBoxProductHeader_MouseLeave(sender As Object, e As EventArgs) Handles CheckBoxProductHeader.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxAmountOnTax_MouseHover(sender As Object, e As EventArgs) Handles ChkboxAmountOnTax.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Amount On Tax]==>To Show Amount  On Tax In Print Priview."
    End Sub
    Private Sub ChkboxAmountOnTax_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxAmountOnTax.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxMultiMRP_MouseHover(sender As Object, e As EventArgs) Handles ChkboxMultiMRP.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Multi MRP]==>If MultiMrp True Then Mrp Show With #."
    End Sub
    Private Sub ChkboxMultiMRP_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxMultiMRP.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxQtyWithPack_MouseHover(sender As Object, e As EventArgs) Handles ChkboxQtyWithPack.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Qty With Pack]==>If QtyWithPack True Then The Value Of Qtyfreelot=5"
    End Sub
    Private Sub ChkboxQtyWithPack_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxQtyWithPack.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxDiscountAddLessPrint_MouseHover(sender As Object, e As EventArgs) Handles ChkboxDiscountAddLessPrint.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Dis AL Print]==>To Show Discount Add Less print."
    End Sub
    Private Sub ChkboxDiscountAddLessPrint_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxDiscountAddLessPrint.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxNetRateWithoutRupeesDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles ChkboxNetRateWithoutRupeesDiscount.CheckedChanged

    End Sub
    ''' <summary>
    ''' Hovering over this checkbox shows the net-rate help text; leaving restores "Help".
    ''' </summary>
    Private Sub ChkboxNetRateWithoutRupeesDiscount_MouseHover(sender As Object, e As EventArgs) Handles ChkboxNetRateWithoutRupeesDiscount.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Net Without RS]==>To Show Net Rate Without Rupees Discount."
    End Sub
    Private Sub ChkboxNetRateWithoutRupeesDiscount_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxNetRateWithoutRupeesDiscount.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub ChkboxNetTotal_MouseHover(sender As Object, e As EventArgs) Handles ChkboxNetTotal.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Net Total]==>To Show Net Total Amt In Printing."
    End Sub
    Private Sub ChkboxNetTotal_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxNetTotal.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The multi-line product option has its own help text in the same pattern.
    ''' </summary>
    Private Sub ChkboxProductMultiLine_MouseHover(sender As Object, e As EventArgs) Handles ChkboxProductMultiLine.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product Multi Line]==>To Show Product IN Multi Line In Printing."
    End Sub
    Private Sub ChkboxProductMultiLine_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxProductMultiLine.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxCustomHeader_MouseHover(sender As Object, e As EventArgs) Handles ChkboxCustomHeader.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Custom Header]==>To Show Custom Header In Printing."
    End Sub
    Private Sub ChkboxCustomHeader_MouseLeave(sender As Object, e As EventArgs) Handles ChkboxCustomHeader.MouseLeave
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Both Label47 and TextHeaderSize raise these events, so the header-size help appears over
    ''' either one.
    ''' </summary>
    Private Sub Label47_MouseHover(sender As Object, e As EventArgs) Handles TextHeaderSize.MouseHover, Label47.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Header Size]==>Size Of The Header.(No Of Lines Of The Header)"
    End Sub
    Private Sub Label47_MouseLeave(sender As Object, e As EventArgs) Handles TextHeaderSize.MouseLeave, Label47.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Only Label48 itself is wired here, so this help text appears over the label alone and over
    ''' no text box.
    ''' </summary>
    Private Sub Label48_MouseHover(sender As Object, e As EventArgs) Handles Label48.MouseHover
        On Error Resume Next
        tssMsg.Text = "[HeadLine10]=>Details Of Header Section Of Dos Bill Setting."
    End Sub
    Private Sub Label48_MouseLeave(sender As Object, e As EventArgs) Handles Label48.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

End Class
