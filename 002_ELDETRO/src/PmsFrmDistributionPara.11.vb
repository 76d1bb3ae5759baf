' Handles focus, keyboard and preview behaviour for a print-layout parameter form, and maps bill
' codes to bill types and print modes. Shared handlers colour text boxes lime when they gain focus
' and white when they lose it, colour buttons red and lime, and pass key events to DateFormatDll's
' Keyb and KeyF. A pop-up panel collects a new record name, which a chain of RK_ add routines
' saves. The two preview routines look in the PrintSetting folder for a PDF or image file named
' after the record. The bill-code lookups decide when mkm_getBillSeries and mkm_updateBillSeries
' read or write the BillSeries row that links a series to the record name.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves twelve text boxes, so the control comes from sender. Option Strict Off
    ''' lets backcolor and SelectAll bind at run time, so every control listed here must expose both
    ''' members.
    ''' </summary>
    Private Sub TextTotalMidLineSpace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextPageBreakLine.Enter,
        TextPageBreakLineChar.Enter,
        TextPageBreakStyle.Enter,
        TextPageEnd.Enter,
        TextPageTotal.Enter,
        TextPageWithoutHeader.Enter,
        TextPageHeaderSize.Enter,
        TextProdLineSpace.Enter,
        TextPageC_FText.Enter,
        TextPageB_FText.Enter,
        TextProdLineSize.Enter,
        TextTotalMidLineSpace.Enter
        sender.backcolor = System.Drawing.Color.Lime
        ' Selecting all the text on entry means the first key typed replaces the old value instead
        ' of adding to it.
        sender.SelectAll()
    End Sub

    Private Sub TextTotalMidLineSpace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TextPageBreakLine.KeyDown,
        TextPageBreakLineChar.KeyDown,
        TextPageBreakStyle.KeyDown,
        TextPageEnd.KeyDown,
        TextPageTotal.KeyDown,
        TextPageWithoutHeader.KeyDown,
        TextPageHeaderSize.KeyDown,
        TextProdLineSpace.KeyDown,
        TextPageC_FText.KeyDown,
        TextPageB_FText.KeyDown,
        TextProdLineSize.KeyDown,
        TextTotalMidLineSpace.KeyDown
        ' With On Error Resume Next, an exception raised inside Keyb is dropped and the key event
        ' goes on to the control unchanged.
        On Error Resume Next

        ' Every KeyDown in this group goes to the shared library routine, so key handling matches
        ' the other forms that call it.
        DateFormatDll.Module1.Keyb(e)
    End Sub


    Private Sub TextTotalMidLineSpace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TextPageBreakLine.KeyPress,
        TextPageBreakLineChar.KeyPress,
        TextPageBreakStyle.KeyPress,
        TextPageEnd.KeyPress,
        TextPageTotal.KeyPress,
        TextPageWithoutHeader.KeyPress,
        TextPageHeaderSize.KeyPress,
        TextProdLineSpace.KeyPress,
        TextPageC_FText.KeyPress,
        TextPageB_FText.KeyPress,
        TextProdLineSize.KeyPress,
        TextTotalMidLineSpace.KeyPress
        ' Errors from KeyF are ignored here, so a failure never stops the user from typing.
        On Error Resume Next

        ' The KeyPressEventArgs object is passed through, so KeyF can change or consume the
        ' character before the text box sees it.
        DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TextTotalMidLineSpace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextPageBreakLine.Leave,
        TextPageBreakLineChar.Leave,
        TextPageBreakStyle.Leave,
        TextPageEnd.Leave,
        TextPageTotal.Leave,
        TextPageWithoutHeader.Leave,
        TextPageHeaderSize.Leave,
        TextProdLineSpace.Leave,
        TextPageC_FText.Leave,
        TextPageB_FText.Leave,
        TextProdLineSize.Leave,
        TextTotalMidLineSpace.Leave
        ' Restores the background the Enter handler replaced with lime; the pair must stay in step
        ' or a field stays highlighted.
        sender.backcolor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' A check box shares this KeyDown handler with two text boxes; Keyb receives only the key
    ''' arguments, so the control type does not matter here.
    ''' </summary>
    Private Sub ChkboxVerticleLine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TextVerticleLineSize.KeyDown,
        ChkboxVerticleLine.KeyDown,
        TextExtraLines.KeyDown

        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' This KeyPress group mixes the check box and text boxes the same way, and only e reaches
    ''' KeyF.
    ''' </summary>
    Private Sub ChkboxVerticleLine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TextVerticleLineSize.KeyPress,
        ChkboxVerticleLine.KeyPress,
        TextExtraLines.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub
    
    ''' <summary>
    ''' The check box is left out of the Leave and Enter lists, so only the two text boxes change
    ''' colour.
    ''' </summary>
    Private Sub TextVerticleLineSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextExtraLines.Leave,
        TextVerticleLineSize.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub

    Private Sub TextVerticleLineSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextExtraLines.Enter,
        TextVerticleLineSize.Enter
        ' Same highlight-and-select pattern as the other Enter handlers, here for the extra-lines
        ' and vertical-line-size boxes.
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    
    ''' <summary>
    ''' The check box and both position boxes share the common KeyDown routing.
    ''' </summary>
    Private Sub ChkboxPage2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TextPage2PosLine.KeyDown,
        TextPage2Position.KeyDown,
        ChkboxPage2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' Unlike the other KeyPress handlers, this one skips KeyF and checks only for Enter. That
    ''' makes the position-line box the last field before the Accept button.
    ''' </summary>
    Private Sub TextPage2PosLine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextPage2PosLine.KeyPress

        On Error Resume Next
        ' Character code 13 is Enter; any other key is left for the text box to handle as usual.
        If VB.Asc(e.KeyChar) = 13 Then
            ' Moving focus raises ButtonAccept.Enter, which colours the button red.
            ButtonAccept.Focus()
        End If
    End Sub
    
    Private Sub TextPage2Position_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextPage2PosLine.Enter,
        TextPage2Position.Enter

        ' Late-bound colour change and select-all for the two page-2 position boxes.
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    Private Sub TextPage2Position_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextPage2PosLine.Leave,
        TextPage2Position.Leave
        ' Resets the colour that the matching Enter handler set.
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The manufacturer-style, print-position and line boxes share one set of Enter, KeyDown,
    ''' KeyPress and Leave handlers.
    ''' </summary>
    Private Sub TxtMfgStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TxtMfgStyle.Enter,
        TxtPrint2.Enter,
        TxtPrintPos.Enter,
         TxtPrintPosLine.Enter,
        TxtLine2.Enter,
        TxtLine1.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    Private Sub TxtMfgStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TxtMfgStyle.KeyDown,
        TxtPrint2.KeyDown,
        TxtPrintPos.KeyDown,
        TxtPrintPosLine.KeyDown,
        TxtLine2.KeyDown,
        TxtLine1.KeyDown
        On Error Resume Next
        ' Errors in Keyb are swallowed by the line above.
        DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub TxtMfgStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TxtMfgStyle.KeyPress,
        TxtPrint2.KeyPress,
        TxtPrintPos.KeyPress,
        TxtPrintPosLine.KeyPress,
        TxtLine2.KeyPress,
        TxtLine1.KeyPress
        On Error Resume Next

        ' Each control in the list sends its characters through KeyF.
        DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtMfgStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TxtMfgStyle.Leave,
        TxtPrint2.Leave,
        TxtPrintPos.Leave,
        TxtPrintPosLine.Leave,
        TxtLine2.Leave,
        TxtLine1.Leave
        ' White on leave pairs with lime on enter for the same six controls.
        sender.backcolor = System.Drawing.Color.White
    End Sub
    
    ''' <summary>
    ''' The alignment and style boxes for product code, batch, quantity, pack quantity and piece
    ''' quantity share these handlers.
    ''' </summary>
    Private Sub TextProductCodeAlign_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextBatchtoPrintAlign.Enter,
        TextQuantityAlign.Enter,
        TextRplAlign.Enter,
        TextPackQtyAlign.Enter,
        TxtPieceQtyStyle.Enter,
        TextMfgStyle.Enter,
        TextProductCodeStyle.Enter,
        TextProductCodeAlign.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' Routes KeyDown for the same alignment and style group.
    ''' </summary>
    Private Sub TextProductCodeAlign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TextBatchtoPrintAlign.KeyDown,
        TextQuantityAlign.KeyDown,
        TextRplAlign.KeyDown,
        TextPackQtyAlign.KeyDown,
        TxtPieceQtyStyle.KeyDown,
        TextMfgStyle.KeyDown,
        TextProductCodeStyle.KeyDown,
        TextProductCodeAlign.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Routes KeyPress for the same alignment and style group.
    ''' </summary>
    Private Sub TextProductCodeAlign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TextBatchtoPrintAlign.KeyPress,
        TextQuantityAlign.KeyPress,
        TextRplAlign.KeyPress,
        TextPackQtyAlign.KeyPress,
        TxtPieceQtyStyle.KeyPress,
        TextMfgStyle.KeyPress,
        TextProductCodeStyle.KeyPress,
        TextProductCodeAlign.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' This Leave routine has no Handles clause, so it runs only when wired up elsewhere.
    ''' </summary>
    Private Sub TextProductCodeAlign_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.backcolor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' The rate style and alignment boxes share this Enter handler; their Leave routine further
    ''' down has no Handles clause.
    ''' </summary>
    Private Sub TxtNetSaleRateStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextSaleRateAlign.Enter,
        TxtNetSaleRateStyle.Enter,
        TextTradeRateAlign.Enter,
        TextTradeRateStyle.Enter,
        TextSaleRateStyle.Enter,
        TextTaxRateAlign.Enter,
        TextMrpStyle.Enter,
        TxtCaseRateStyle.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' Common KeyDown routing for the rate style and alignment group.
    ''' </summary>
    Private Sub TxtNetSaleRateStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TextSaleRateAlign.KeyDown,
        TxtNetSaleRateStyle.KeyDown,
        TextTradeRateAlign.KeyDown,
        TextTradeRateStyle.KeyDown,
        TextSaleRateStyle.KeyDown,
        TextTaxRateAlign.KeyDown,
        TextMrpStyle.KeyDown,
    TxtCaseRateStyle.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' This KeyPress handler has no On Error statement, so an exception from KeyF propagates to the
    ''' caller.
    ''' </summary>
    Private Sub TxtNetSaleRateStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    TextSaleRateAlign.KeyPress,
        TxtNetSaleRateStyle.KeyPress,
        TextTradeRateAlign.KeyPress,
        TextTradeRateStyle.KeyPress,
        TextSaleRateStyle.KeyPress,
        TextTaxRateAlign.KeyPress,
        TextMrpStyle.KeyPress,
       TxtCaseRateStyle.KeyPress

        DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' Like TextProductCodeAlign_Leave, this routine has no Handles clause.
    ''' </summary>
    Private Sub TxtNetSaleRateStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.backcolor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' KeyDown routing for the unit, amount and weight style boxes; their Enter event is handled by
    ''' TextPrintMidStyle_Enter below.
    ''' </summary>
    Private Sub TxtUnitStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TxtUnitStyle.KeyDown,
        TextNetSaleAmtStyle.KeyDown,
        TextMarginAmtStyle.KeyDown,
        TextMRPTotalStyle.KeyDown,
        TextFreeAmtStyle.KeyDown,
        TextWeightStyle.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress routing for the same unit, amount and weight style group.
    ''' </summary>
    Private Sub TxtUnitStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
       TxtUnitStyle.KeyPress,
       TextNetSaleAmtStyle.KeyPress,
       TextMarginAmtStyle.KeyPress,
       TextMRPTotalStyle.KeyPress,
       TextFreeAmtStyle.KeyPress,
       TextWeightStyle.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' Restores white for the style boxes that TextPrintMidStyle_Enter turns lime.
    ''' </summary>
    Private Sub TxtUnitStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
       TxtUnitStyle.Leave,
       TextNetSaleAmtStyle.Leave,
       TextMarginAmtStyle.Leave,
       TextMRPTotalStyle.Leave,
       TextFreeAmtStyle.Leave,
       TextWeightStyle.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Buttons use a different scheme from text boxes: red while focused, lime otherwise.
    ''' </summary>
    Private Sub ButtonAccept_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ButtonAccept.Enter,
        ButtonDelete.Enter,
        Button3Close.Enter
        sender.backcolor = System.Drawing.Color.Red
    End Sub
    Private Sub ButtonAccept_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ButtonAccept.Leave,
        ButtonDelete.Leave,
        Button3Close.Leave
        ' Lime is the resting colour of these buttons, not white.
        sender.backcolor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Opens the new-record panel over the record-name box so the user can type a name for a new
    ''' layout.
    ''' </summary>
    Private Sub PicRecName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicRecName.Click
        On Error Resume Next
        Dim pp As System.Drawing.Point
        ' The panel is placed 12 pixels left of and 27 pixels above TextReCordName's top-left
        ' corner, both in the form's coordinates.
        pp = New System.Drawing.Point(TextReCordName.Left - 12, TextReCordName.Top - 27)
        Me.PnlDosNewRec.Location = pp
        Me.PnlDosNewRec.Visible = True
        ' The name box is cleared each time the panel opens, so a name from an earlier attempt is
        ' never reused.
        TextNewRecordName.Text = ""
        ' BringToFront keeps the panel above any sibling control it overlaps.
        PnlDosNewRec.BringToFront()
        ' Focus goes to the name box so typing starts there at once.
        TextNewRecordName.Focus()
    End Sub
    ''' <summary>
    ''' The panel's Preview, Save and Close buttons use the same red and lime focus colours as the
    ''' main buttons.
    ''' </summary>
    Private Sub ButtonPreview_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    ButtonPreview.Enter,
    ButttonSave.Enter,
    ButtonClose.Enter
        sender.backcolor = System.Drawing.Color.Red
    End Sub

    Private Sub ButtonPreview_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ButtonPreview.Leave,
      ButttonSave.Leave,
       ButtonClose.Leave
        sender.backcolor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Creates every part of a new print record under the typed name, one RK_ routine per section.
    ''' </summary>
    Private Sub ButttonSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButttonSave.Click
        ' The L0 handler resumes at the next statement, so if one RK_ call fails the rest still
        ' run and the panel still closes.
        On Error GoTo L0
        ' A name that is empty or only spaces is refused; for example "  A1 " is trimmed to "A1"
        ' before it is saved.
        If TextNewRecordName.Text.Trim.Length > 0 Then
            ' The control section is added first, with "&Accept" as its second argument.
            RK_BillControlAdd(TextNewRecordName.Text.Trim, "&Accept")
            RK_BillHeaderAdd(TextNewRecordName.Text.Trim)
            RK_BillMiddle1Add(TextNewRecordName.Text.Trim)
            RK_BillMiddle2Add(TextNewRecordName.Text.Trim)
            RK_BillMiddle3Add(TextNewRecordName.Text.Trim)
            RK_BillFooterAdd(TextNewRecordName.Text.Trim)
            RK_OtherAdd(TextNewRecordName.Text.Trim)
            Rk_BarCodeAdd(TextReCordName.Text.Trim)
            ' The panel is hidden only on the valid-name path; after the message in the other
            ' branch it stays open.
            PnlDosNewRec.Visible = False
            TextReCordName.Focus()
        Else
            MsgBox("Please Enter New Record Name.")
            TextReCordName.Focus()
        End If
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then clears and hides the new-record panel.
    ''' </summary>
    Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClose.Click

        On Error Resume Next
        Dim mAns As MsgBoxResult
        mAns = MsgBox("Close ???" & Chr(13) & "Are you Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If mAns = MsgBoxResult.Yes Then
        End If
        ' Resetting mAns and the name box means the next open starts from an empty state.
        mAns = 0
        TextNewRecordName.Text = ""
        PnlDosNewRec.Visible = False
        TextReCordName.Focus()

    End Sub
    ''' <summary>
    ''' Sets the form's defaults when it opens and chooses between the CR13 and CR9 report options
    ''' from a stored parameter.
    ''' </summary>
    Private Sub PmsFrmDistributionPara_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next

        TextInvoiceType.Focus()
        ' The invoice print number gets a fixed value and is taken out of the tab order, so Tab
        ' never stops on it.
        TextInvoicePrintNo.Text = "4444"
        TextInvoicePrintNo.TabStop = False
        ChkboxCustomHeader.Checked = True
        ChkboxCustomFooter.Checked = True
        ' 814 by 622 is the compact size; mkmShowPreviewOnForm widens the form to 1183 by 630 when
        ' a preview file exists.
        Me.Size = New System.Drawing.Size(814, 622)
        GroupBox1.Visible = False
        TxtBarCodeInvoice.Text = "BarCode"
        TxtWinRptBarCodeInvoiceType.Text = "BarCode"
        Panel28.Visible = False
        ' ConfigureBarcodeTemplateField runs after the bar-code text boxes are set to "BarCode".
        ConfigureBarcodeTemplateField()
        Dim mData() As DataRow
        Dim mColl As Integer = 0
        ' Looks up parameter rows whose FieldName1 is WINDOWCR13PRINT or NEWWINDOSPRINT and whose
        ' Fieldvalue1 is 1.
        mData = GetParameter2DataTable("(FieldName1='WINDOWCR13PRINT' Or FieldName1='NEWWINDOSPRINT') And Fieldvalue1=1", False, 0, False)
        ' If the lookup fails and mData stays Nothing, reading Length raises an error that Resume
        ' Next skips. mColl then stays 0 and the CR9 option is chosen.
        mColl = mData.Length
        ' Any matching row, even one, selects CR13. No match selects CR9.
        If mColl > 0 Then
            RdbCR13Rpt.Checked = True
        Else
            RdbCR9Rpt.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' The print-name, position, size and style boxes for the total and amount fields all share
    ''' this Enter handler.
    ''' </summary>
    Private Sub TextPrintMidStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextPrintMidStyle.Enter,
        TextFreeAmtSize.Enter,
        TextFreeAmtStyle.Enter,
        TextMarginAmtSize.Enter,
        TextMarginAmtStyle.Enter,
        TextFreeAmtPos.Enter,
        TextMarginAmtPos.Enter,
        TextMRPTotalPos.Enter,
        TextTRateAmountPos.Enter,
        TextTaxAmountPos.Enter,
        TextNetSaleAmtPos.Enter,
        TextFreeAmtPrintName.Enter,
        TxtFlatRatePrintName.Enter,
        TextMarginAmtPrintName.Enter,
        TextMRPTotalPrintName.Enter,
        TextTRateAmountPrintName.Enter,
        TextTaxAmountPrintName.Enter,
        TextNetSaleAmtPrintName.Enter,
        TxtUnitStyle.Enter,
        TxtUnitPos.Enter,
        TxtUnitPrintName.Enter,
        TxtAmountRatePrintName.Enter,
        TxtAmountRatePos.Enter,
        TextTotMarginAmtPrintName.Enter,
        TextTotMarginAmtPos.Enter,
        TextTotMarginAmtSize.Enter,
        TextInterestDisBillPrintName.Enter,
         TextMRPTotalStyle.Enter,
         TextNetSaleAmtStyle.Enter,
         TextMRPTotalSize.Enter,
         TextTRateAmountSize.Enter,
         TextWeightPrintName.Enter,
         TextWeightPos.Enter,
         TextWeightSize.Enter,
         TextWeightStyle.Enter
        ' Unlike the other Enter handlers, this one ignores late-binding errors, so a listed
        ' control without SelectAll is simply skipped.
        On Error Resume Next
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' The custom-header check box gets KeyF routing but no KeyDown handler here.
    ''' </summary>
    Private Sub ChkboxCustomHeader_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        ChkboxCustomHeader.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(e)
    End Sub

    ''' <summary>
    ''' The header-size box gets only KeyPress routing here.
    ''' </summary>
    Private Sub TextHeaderSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
       TextHeaderSize.KeyPress

        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' Shows the current record's preview in a separate window, not on this form.
    ''' </summary>
    Private Sub ButtonPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPreview.Click
        On Error Resume Next
        mkmShowPreview(TextReCordName.Text)
    End Sub
    ''' <summary>
    ''' Finds the first preview file for RecordName and opens it in a new mkm_parameterPreview
    ''' window. PDFs go to the OLE1 control and image files to Image1.
    ''' </summary>
    Private Sub mkmShowPreview(ByRef RecordName As String)
        On Error GoTo L0
        Dim mPreviewFileName As String = String.Empty
        mPreviewFileName = ""
        Dim mFName1 As String = String.Empty
        mFName1 = ""
        Dim mFName2 As String = String.Empty
        mFName2 = ""
        Dim mFName3 As String = String.Empty
        mFName3 = ""
        Dim mFName4 As String = String.Empty
        mFName4 = ""
        Dim mFName5 As String = String.Empty
        mFName5 = ""
        Dim mFName6 As String = String.Empty
        mFName6 = ""
        Dim mOLE As Integer = 0
        Dim PreviewFrm As New mkm_parameterPreview

        ' All six candidate paths sit in the PrintSetting folder under the application directory
        ' and differ only in extension.
        mFName1 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".pdf"
        mFName2 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpg"
        mFName3 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpeg"
        mFName4 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".bmp"
        mFName5 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".gif"
        mFName6 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".png"

        ' The checks run in a fixed order: pdf, jpg, jpeg, bmp, gif, then png. If "Inv.jpg" and
        ' "Inv.png" both exist, the jpg is shown.
        If System.IO.File.Exists(mFName1) Then
            mPreviewFileName = mFName1
            ' mOLE = 1 marks the PDF case; every image format sets 0.
            mOLE = 1
        ElseIf System.IO.File.Exists(mFName2) Then
            mPreviewFileName = mFName2
            mOLE = 0
        ElseIf System.IO.File.Exists(mFName3) Then
            mPreviewFileName = mFName3
            mOLE = 0
        ElseIf System.IO.File.Exists(mFName4) Then
            mPreviewFileName = mFName4
            mOLE = 0
        ElseIf System.IO.File.Exists(mFName5) Then
            mPreviewFileName = mFName5
            mOLE = 0
        ElseIf System.IO.File.Exists(mFName6) Then
            mPreviewFileName = mFName6
            mOLE = 0
        Else
            ' With no matching file, a message appears and no preview window is created or shown.
            MsgBox("No Preview Available.", MsgBoxStyle.Information)
            Exit Sub
        End If
        PreviewFrm.Text = "Preview For : " & RecordName
        PreviewFrm.lblTitle.Text = "Preview For : " & RecordName
        ' The PDF branch shows OLE1 and clears and hides Image1, so the image box can never cover
        ' the PDF view.
        If mOLE = 1 Then
            PreviewFrm.OLE1.Visible = True
            PreviewFrm.Image1.Image = Nothing
            PreviewFrm.Image1.Visible = False
            PreviewFrm.OLE1.Refresh()
            PreviewFrm.Show()

        Else
            PreviewFrm.OLE1.Visible = False
            PreviewFrm.Image1.Visible = True
            PreviewFrm.Image1.Image = Nothing
            ' The image is loaded only after the old one is cleared. Image.FromFile keeps the file
            ' open for as long as the image is in use.
            PreviewFrm.Image1.Image = Image.FromFile(mPreviewFileName)
            PreviewFrm.Show()
        End If
        mPreviewFileName = Nothing
        mFName1 = Nothing
        mFName2 = Nothing
        mFName3 = Nothing
        mFName4 = Nothing
        mFName5 = Nothing
        mFName6 = Nothing
        mOLE = 0
        ' Clearing the local reference does not close the window; Show has already made it visible
        ' on its own.
        PreviewFrm = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Shows the same kind of preview on this form's own OLE1 and Image1 controls, and widens the
    ''' form to make room. It also labels the bill type and print mode for billcode.
    ''' </summary>
    Public Sub mkmShowPreviewOnForm(ByRef RecordName As String, ByRef billcode As String)
        On Error Resume Next
        Dim mPrintType As String = String.Empty
        mPrintType = ""
        Dim mPreviewFileName As String = String.Empty
        mPreviewFileName = ""
        Dim mFName1 As String = String.Empty
        mFName1 = ""
        Dim mFName2 As String = String.Empty
        mFName2 = ""
        Dim mFName3 As String = String.Empty
        mFName3 = ""
        Dim mFName4 As String = String.Empty
        mFName4 = ""
        Dim mFName5 As String = String.Empty
        mFName5 = ""
        Dim mFName6 As String = String.Empty
        mFName6 = ""
        Dim mOLE As Integer = 0
        ' The label shows "Not Assigned." when the code is empty, "0" or not in mkm_getBillType's
        ' list.
        mPrintType = mkm_getBillType(billcode)
        If mPrintType = "" Then
            Label22.Text = "BillType : - Not Assigned."
        Else
            Label22.Text = "BillType : - " & mPrintType
        End If
        ' mkm_getDosPrint returns only "" or "DOS", so one of these two branches always sets
        ' Label23. For example, "16" gives "Printer Not Assign." and "11" gives "For DOS Printer."
        If mkm_getDosPrint(billcode) = "" Then
            Label23.Text = "Printer Not Assign."
        ElseIf mkm_getDosPrint(billcode) = "DOS" Then
            Label23.Text = "For DOS Printer."
        End If
        mFName1 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".pdf"
        mFName2 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpg"
        mFName3 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpeg"
        mFName4 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".bmp"
        mFName5 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".gif"
        mFName6 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".png"
        ' Same extension order as mkmShowPreview. Each found file also widens the form to 1183 by
        ' 630 so the preview area is visible.
        If System.IO.File.Exists(mFName1) Then
            mPreviewFileName = mFName1
            mOLE = 1
            Me.Size = New System.Drawing.Size(1183, 630)
        ElseIf System.IO.File.Exists(mFName2) Then
            mPreviewFileName = mFName2
            mOLE = 0
            Me.Size = New System.Drawing.Size(1183, 630)
        ElseIf System.IO.File.Exists(mFName3) Then
            mPreviewFileName = mFName3
            mOLE = 0
            Me.Size = New System.Drawing.Size(1183, 630)
        ElseIf System.IO.File.Exists(mFName4) Then
            mPreviewFileName = mFName4
            mOLE = 0
            Me.Size = New System.Drawing.Size(1183, 630)
        ElseIf System.IO.File.Exists(mFName5) Then
            mPreviewFileName = mFName5
            mOLE = 0
            Me.Size = New System.Drawing.Size(1183, 630)
        ElseIf System.IO.File.Exists(mFName6) Then
            mPreviewFileName = mFName6
            mOLE = 0
            Me.Size = New System.Drawing.Size(1183, 630)
        Else
            ' With no preview file, a notice label is shown, both viewers and Frame6 are hidden,
            ' and the form goes back to the 814 by 622 size used at load.
            Label21.Visible = True
            OLE1.Visible = False
            Image1.Image = Nothing
            Image1.Visible = False
            Frame6.Visible = False
            Me.Size = New System.Drawing.Size(814, 622)
            Exit Sub
        End If

        ' The PDF case hides Image1 and the notice label, then refreshes OLE1.
        If mOLE = 1 Then
            OLE1.Visible = True
            Image1.Image = Nothing
            Image1.Visible = False
            Label21.Visible = False
            OLE1.Refresh()

        Else
            OLE1.Visible = False
            Image1.Visible = True
            Label21.Visible = False
            Image1.Image = Nothing
            ' Image files are loaded into Image1 after the old image is cleared.
            Image1.Image = Image.FromFile(mPreviewFileName)
        End If
        mPreviewFileName = Nothing
        mFName1 = Nothing
        mFName2 = Nothing
        mFName3 = Nothing
        mFName4 = Nothing
        mFName5 = Nothing
        mFName6 = Nothing
        mOLE = 0
        mPrintType = Nothing
    End Sub
    ''' <summary>
    ''' Maps a bill-code string to its bill-type name by exact string comparison. Codes that are not
    ''' listed, and codes with spaces around them, give "".
    ''' </summary>
    Public Function mkm_getBillType(ByVal billcode As String) As String
        On Error Resume Next
        Dim mBillType As String = ""
        ' An empty string and "0" both mean no bill code.
        If billcode = "" Or billcode = "0" Then
            mBillType = ""
        ElseIf billcode = "11" Then
            mBillType = "SALE"
        ElseIf billcode = "12" Then
            mBillType = "PACKINGSLIP"
        ElseIf billcode = "13" Then
            mBillType = "SALEORDER"
        ElseIf billcode = "14" Then
            mBillType = "SAMPLE"
        ElseIf billcode = "15" Then
            mBillType = "MONEYRECEIPT"
        ElseIf billcode = "21" Then
            mBillType = "PURCHASE"
        ElseIf billcode = "22" Then
            mBillType = "CHALLAN"
        ElseIf billcode = "24" Then
            mBillType = "ORDERFORM"
        ElseIf billcode = "31" Then
            mBillType = "CREDITNOTE"
        ElseIf billcode = "32" Then
            mBillType = "TRANSFERIN"
        ElseIf billcode = "33" Then
            mBillType = "TRANSFEROUT"
        ElseIf billcode = "34" Then
            mBillType = "REPLACEIN"
        ElseIf billcode = "35" Then
            mBillType = "REPLACEOUT"
        ElseIf billcode = "36" Then
            mBillType = "SHORTAGE"
        ElseIf billcode = "37" Then
            mBillType = "SURPLUS"
        ElseIf billcode = "38" Then
            mBillType = "BREAKAGE"
        ElseIf billcode = "39" Then
            mBillType = "GODOWNTRANSFER"
        ElseIf billcode = "310" Then
            mBillType = "QUOTATION"
        ElseIf billcode = "311" Then
            mBillType = "HOLD"
        ElseIf billcode = "312" Then
            mBillType = "RELEASE"
        ElseIf billcode = "313" Then
            mBillType = "DEBITNOTE"
        ElseIf billcode = "51" Then
            mBillType = "VOUCHER"
        ElseIf billcode = "52" Then
            mBillType = "JOURNAL"
        ElseIf billcode = "53" Then
            mBillType = "MJOURNAL"
        ElseIf billcode = "18" Then
            mBillType = "BILLCOLLECTION"
        ElseIf billcode = "61" Then
            mBillType = "COMMISSION"
        ElseIf billcode = "620" Then
            mBillType = "CLAIM"
        End If
        Return mBillType
    End Function
    ''' <summary>
    ''' Returns "DOS" for exactly the codes mkm_getBillType names and "" for all others, so any
    ''' named bill type also counts as DOS-printed.
    ''' </summary>
    Public Function mkm_getDosPrint(ByRef billcode As String) As String
        On Error Resume Next
        Dim mprinttype As String = ""

        If billcode = "" Or billcode = "0" Then
            mprinttype = ""
        ElseIf billcode = "11" Or billcode = "12" Or billcode = "13" Or _
            billcode = "14" Or billcode = "15" Or billcode = "21" Or billcode = "22" Or billcode = "24" Or _
            billcode = "31" Or billcode = "32" Or billcode = "33" Or billcode = "34" Or billcode = "35" Or _
            billcode = "36" Or billcode = "37" Or billcode = "38" Or billcode = "39" Or billcode = "310" Or _
            billcode = "311" Or billcode = "312" Or billcode = "313" Or billcode = "51" Or billcode = "52" Or billcode = "53" Or
            billcode = "18" Or billcode = "61" Or billcode = "620" Then
            mprinttype = "DOS"
        End If

        Return mprinttype
    End Function

    ''' <summary>
    ''' Saves the current record name as the print record of the BillSeries row that matches
    ''' billType and the selected series. Nothing is written unless printmode is "DOS".
    ''' </summary>
    Public Sub mkm_updateBillSeries(ByRef billType As String, ByRef printmode As String)
        On Error GoTo L0
        Dim mCmd As New OleDb.OleDbCommand
        Dim msql1 As String = String.Empty
        If printmode = "DOS" Then
            ' The question-mark placeholders are positional in OleDb, so the three AddWithValue
            ' calls below must follow the order of the ? marks in the SQL.
            msql1 = "update BillSeries set PrintRecordName=?" & _
                " Where  BillType= ? and SeriesName=? "
            mCmd = New OleDb.OleDbCommand(msql1, G_con1)
            mCmd.Parameters.AddWithValue("@PrintRecordName", TextReCordName.Text.Trim())
            ' If turns a Nothing bill type into an empty string before it is bound.
            mCmd.Parameters.AddWithValue("@BillType", If(billType, ""))
            mCmd.Parameters.AddWithValue("@SeriesName", billseriese_combo.Text)
            ' Updates every BillSeries row with this bill type and series name, and none if no row
            ' matches.
            mCmd.ExecuteNonQuery()
            mCmd.Dispose()
        End If
        Exit Sub
' The L0 handler resumes at the next statement, so a failed update skips only the failing step and
' leaves without a message.
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads back the link that mkm_updateBillSeries writes: finds the series whose PrintRecordName
    ''' is the current record, for the bill type taken from the invoice-type box.
    ''' </summary>
    Public Sub mkm_getBillSeries()
        On Error GoTo L0
        Dim mData1 As DataTable
        Dim msql1 As String = String.Empty
        Dim mType As String = String.Empty
        Dim mCheck As String = String.Empty
        mType = ""
        mCheck = ""
        Dim mBillCode As String = String.Empty
        ' RK_getBillcode turns the invoice-type text into a code, which then goes through both
        ' lookups.
        mBillCode = RK_getBillcode(TextInvoiceType.Text)
        mCheck = mkm_getDosPrint(mBillCode)
        mType = mkm_getBillType(mBillCode)
        ' For codes that are not DOS, the combo and check box are left as they are.
        If (mCheck = "DOS") Then
            msql1 = "Select SeriesName from BillSeries Where " & _
            "PrintRecordName= '" & Trim(TextReCordName.Text).Replace("'", "''") & "' " & _
                " and BillType='" & mType & "' "
            mData1 = pmsFillDataTable((msql1), pms.ADOStrcnn)
            ' With no ORDER BY, when several series share the record name and type, the row
            ' returned first decides which one is shown.
            If mData1.Rows.Count > 0 Then
                billseriese_combo.Text = mData1.Rows(0).Item("SeriesName").ToString
                default_checkbox.Checked = True
            Else
                ' No match clears the series and unchecks default, so the form shows that this
                ' record is no series' default.
                billseriese_combo.Text = ""
                default_checkbox.Checked = False
            End If
        End If
        mType = Nothing
        mCheck = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

End Class
