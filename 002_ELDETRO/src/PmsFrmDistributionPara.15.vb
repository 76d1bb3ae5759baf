' Part of a form class for invoice print-layout settings. Hover handlers put a help prompt into
' the tssMsg status label, and leave handlers reset it. Two lookup functions turn a bill code into
' a bill-type name and a "WINDOW" printer marker. mkmShowWindowPreviewOnForm uses both lookups to
' fill labels, then shows a saved layout preview from the PrintSetting folder next to the
' executable, preferring a PDF over image files, and resizes the form to match. RkDuplicatePosSize
' compares a proposed column position and width against every other column's position and size
' boxes and reports any overlap.
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports BusLogic
Imports PmsGstValidationDll
Imports pmsCommonNet4v2
Imports PMSWNET.DateFormatDll

Partial Public Class PmsFrmDistributionPara
    Inherits Form

    ''' <summary>
    ''' Each MouseHover handler below writes a bracketed control caption and a prompt into tssMsg,
    ''' and its MouseLeave partner puts back "Help". On Error Resume Next means a failure while
    ''' setting the text is ignored rather than raised.
    ''' </summary>
    Private Sub CmbInvoceType_MouseHover(sender As Object, e As EventArgs) Handles CmbInvoceType.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Invoice Type]==>Press Enter/Dubble Click To  Select Invoce Type."
    End Sub

    Private Sub CmbInvoceType_MouseLeave(sender As Object, e As EventArgs) Handles CmbInvoceType.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub TxtRecordName_MouseHover(sender As Object, e As EventArgs) Handles TxtRecordName.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Record Name]==>Please Enter Record Name."
    End Sub

    Private Sub TxtRecordName_MouseLeave(sender As Object, e As EventArgs) Handles TxtRecordName.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub TxtRptFileName_MouseHover(sender As Object, e As EventArgs) Handles TxtRptFileName.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Rpt File Name]==>Please Enter Rpt File Name."
    End Sub

    Private Sub TxtRptFileName_MouseLeave(sender As Object, e As EventArgs) Handles TxtRptFileName.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub ChkPrintPartyCurrentBalance_MouseHover(sender As Object, e As EventArgs) Handles ChkPrintPartyCurrentBalance.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Print Party's Current Balance]==>Please Checked Print Party's Current Balance."
    End Sub

    Private Sub ChkPrintPartyCurrentBalance_MouseLeave(sender As Object, e As EventArgs) Handles ChkPrintPartyCurrentBalance.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub RdCompanyWise_MouseHover(sender As Object, e As EventArgs) Handles RdCompanyWise.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Company Wise]==>Print Discount And Tax Summary Company Wise."
    End Sub

    Private Sub RdCompanyWise_MouseLeave(sender As Object, e As EventArgs) Handles RdCompanyWise.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub RdProductGroupWise_MouseHover(sender As Object, e As EventArgs) Handles RdProductGroupWise.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product Group Wise]==>Print Discount And Tax Summary Product Group Wise."
    End Sub

    Private Sub RdProductGroupWise_MouseLeave(sender As Object, e As EventArgs) Handles RdProductGroupWise.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub RdOrderByProductEntry_MouseHover(sender As Object, e As EventArgs) Handles RdOrderByProductEntry.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Order By Product Entry]==>Please Ckecked Order By Product Entry."
    End Sub

    Private Sub RdOrderByProductEntry_MouseLeave(sender As Object, e As EventArgs) Handles RdOrderByProductEntry.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub RdOrderByProductName_MouseHover(sender As Object, e As EventArgs) Handles RdOrderByProductName.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Order By Product Name]==>Please Checked Order By Product Name."
    End Sub

    Private Sub RdOrderByProductName_MouseLeave(sender As Object, e As EventArgs) Handles RdOrderByProductName.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub ChkPrintAdjustmentDetails_MouseHover(sender As Object, e As EventArgs) Handles ChkPrintAdjustmentDetails.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Print Adjustment Details]==>Please Checked Print Adjustment Details."
    End Sub

    Private Sub ChkPrintAdjustmentDetails_MouseLeave(sender As Object, e As EventArgs) Handles ChkPrintAdjustmentDetails.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub ChkPrePrintedInvoce_MouseHover(sender As Object, e As EventArgs) Handles ChkPrePrintedInvoce.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Setting For Pre-Printed Invoice]==>Please Checked Setting For Pre-Printed Invoice."
    End Sub

    Private Sub ChkPrePrintedInvoce_MouseLeave(sender As Object, e As EventArgs) Handles ChkPrePrintedInvoce.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub ChkProductDetailsHeader_MouseHover(sender As Object, e As EventArgs) Handles ChkProductDetailsHeader.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Hide Product Details Header]==>Please Checked Hide Product Details Header."
    End Sub

    Private Sub ChkProductDetailsHeader_MouseLeave(sender As Object, e As EventArgs) Handles ChkProductDetailsHeader.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub RdPortrait_MouseHover(sender As Object, e As EventArgs) Handles RdPortrait.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Portrait]==>Please Checked Portrait."
    End Sub

    Private Sub RdPortrait_MouseLeave(sender As Object, e As EventArgs) Handles RdPortrait.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub RdLandscape_MouseHover(sender As Object, e As EventArgs) Handles RdLandscape.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Landscape]==>Please Checked Landscape."
    End Sub

    Private Sub RdLandscape_MouseLeave(sender As Object, e As EventArgs) Handles RdLandscape.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub ChkCustomPaperSizeAndPageMargin_MouseHover(sender As Object, e As EventArgs) Handles ChkCustomPaperSizeAndPageMargin.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Custom Paper Size And Page Margin]==>Please Checked Custom Paper Size And Page Margin."
    End Sub

    Private Sub ChkCustomPaperSizeAndPageMargin_MouseLeave(sender As Object, e As EventArgs) Handles ChkCustomPaperSizeAndPageMargin.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    ''' <summary>
    ''' This one handler serves MouseLeave for all six paper-size and margin text boxes, while each
    ''' box keeps its own MouseHover handler with its own prompt.
    ''' </summary>
    Private Sub TxtHeight_MouseLeave(sender As Object, e As EventArgs) Handles TxtWidth.MouseLeave, TxtHeight.MouseLeave, TxtRight.MouseLeave, TxtLeft.MouseLeave, TxtBottom.MouseLeave, TxtTop.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub

    Private Sub TxtHeight_MouseHover(sender As Object, e As EventArgs) Handles TxtHeight.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Height]==>Please Enter Paper Height."
    End Sub

    Private Sub TxtWidth_MouseHover(sender As Object, e As EventArgs) Handles TxtWidth.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Width]==>Please Enter Paper Width."
    End Sub

    Private Sub TxtTop_MouseHover(sender As Object, e As EventArgs) Handles TxtTop.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Top]==>Please Enter Paper Top."
    End Sub

    Private Sub TxtBottom_MouseHover(sender As Object, e As EventArgs) Handles TxtBottom.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Bottom]==>Please Enter Paper Bottom."
    End Sub

    Private Sub TxtLeft_MouseHover(sender As Object, e As EventArgs) Handles TxtLeft.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Left]==>Please Enter Paper Left."
    End Sub

    Private Sub TxtRight_MouseHover(sender As Object, e As EventArgs) Handles TxtRight.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Right]==>Please Enter Paper Right."
    End Sub

    ''' <summary>
    ''' Returns "WINDOW" for a fixed set of bill codes and "" for anything else. The set is the same
    ''' 27 codes that mkm_getWindowBillType names, so a code added to one list must be added to the
    ''' other or the two preview labels will disagree. Matching is exact string equality, so "01101"
    ''' or "1101 " gives "".
    ''' </summary>
    Function mkm_getWindowPrint(ByRef billcode As String) As String
        On Error Resume Next

        mkm_getWindowPrint = ""


        ' Empty text and "0" are handled explicitly and give the same "" as the default set above.
        If billcode = "" Or billcode = "0" Then
            mkm_getWindowPrint = ""
        Else
            ' VB's Or is not short-circuiting, so every comparison is evaluated. Only the result
            ' matters: true if billcode equals any one of the listed strings.
            If billcode = "1101" Or billcode = "1201" Or billcode = "1301" Or billcode = "1401" Or billcode = "1501" Or billcode = "2101" Or billcode = "2201" Or billcode = "2401" Or billcode = "3101" Or billcode = "3201" Or billcode = "3301" Or billcode = "3401" Or billcode = "3501" Or billcode = "3601" Or billcode = "3701" Or billcode = "3801" Or billcode = "3901" Or billcode = "31001" Or billcode = "31101" Or billcode = "31201" Or billcode = "31301" Or billcode = "5101" Or billcode = "5201" Or billcode = "5301" Or billcode = "1801" Or billcode = "6101" Or billcode = "62001" Then
                mkm_getWindowPrint = "WINDOW"


            End If

        End If


    End Function


    ''' <summary>
    ''' Fills Label22 with the bill type and Label23 with the printer note for billcode. It then
    ''' looks for "&lt;app dir&gt;\PrintSetting\&lt;RecordName&gt;" with the extensions .pdf, .jpg,
    ''' .jpeg, .bmp, .gif and .png, in that order, and the first file that exists wins. For example,
    ''' if both SaleInv.jpg and SaleInv.png exist, the JPG is shown. A PDF goes to OLE1 and an image
    ''' goes to Image1; both widen the form to 1183x630. With no file, the form shrinks to 814x622
    ''' and Label21 is shown.
    ''' </summary>
    Sub mkmShowWindowPreviewOnForm(ByRef RecordName As String, ByRef billcode As String)
        On Error Resume Next
        Dim filrpt As String = String.Empty
        filrpt = ""

        Dim filename1PDF As String = String.Empty
        filename1PDF = ""

        Dim filename1JPG As String = String.Empty
        filename1JPG = ""

        Dim filename1JPEG As String = String.Empty
        filename1JPEG = ""

        Dim filename1BMP As String = String.Empty
        filename1BMP = ""

        Dim filename1GIF As String = String.Empty
        filename1GIF = ""

        Dim filename1PNG As String = String.Empty
        filename1PNG = ""

        Dim BillType As String = String.Empty
        BillType = ""

        ' Set to 1 only in the PDF branch; later it decides whether OLE1 or Image1 is displayed.
        Dim FoundPdfFileStatus As Integer = 0

        ' An unknown code yields "", which the label shows as "Not Assigned".
        BillType = mkm_getWindowBillType(billcode)

        If BillType = "" Then
            Label22.Text = "BillType : - Not Assigned."
        Else
            Label22.Text = "BillType : - " & BillType
        End If

        ' mkm_getWindowPrint can return only "" or "WINDOW", so the inner test here always picks
        ' the WINDOW text when the outer test fails.
        If mkm_getWindowPrint(billcode) = "" Then
            Label23.Text = "Printer Not Assign."
        Else
            If mkm_getWindowPrint(billcode) = "WINDOW" Then
                Label23.Text = "For WINDOW Printer."
            End If
        End If


        ' RecordName is used as-is as the file base name. For example, "SaleInv" becomes "<app
        ' dir>\PrintSetting\SaleInv.pdf", and an empty name gives "\PrintSetting\.pdf".
        filename1PDF = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".pdf"
        filename1JPG = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpg"
        filename1JPEG = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpeg"
        filename1BMP = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".bmp"
        filename1GIF = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".gif"
        filename1PNG = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".png"


        ' The nested Ifs fix the search priority. Each branch records the chosen path in filrpt,
        ' and only the last Else handles the case where no file was found.
        If IO.File.Exists(filename1PDF) = True Then
            filrpt = filename1PDF
            FoundPdfFileStatus = 1
            Size = New Size(1183, 630)

        Else
            If IO.File.Exists(filename1JPG) = True Then
                filrpt = filename1JPG
                FoundPdfFileStatus = 0
                Size = New Size(1183, 630)

            Else
                If IO.File.Exists(filename1JPEG) = True Then
                    filrpt = filename1JPEG
                    FoundPdfFileStatus = 0
                    Size = New Size(1183, 630)

                Else
                    If IO.File.Exists(filename1BMP) = True Then
                        filrpt = filename1BMP
                        FoundPdfFileStatus = 0
                        Size = New Size(1183, 630)

                    Else
                        If IO.File.Exists(filename1GIF) = True Then
                            filrpt = filename1GIF
                            FoundPdfFileStatus = 0
                            Size = New Size(1183, 630)

                        Else
                            If IO.File.Exists(filename1PNG) = True Then
                                filrpt = filename1PNG
                                FoundPdfFileStatus = 0
                                Size = New Size(1183, 630)

                            Else
                                ' No preview file in any format: hide OLE1, Image1 and Frame6,
                                ' release any previous image, show Label21, shrink the form, and
                                ' leave before the display step below.
                                Label21.Visible = True
                                OLE1.Visible = False
                                Image1.Image = Nothing
                                Image1.Visible = False
                                Frame6.Visible = False
                                Size = New Size(814, 622)
                                Exit Sub
                            End If
                        End If

                    End If

                End If

            End If

        End If


        ' PDF case: OLE1 is made visible and refreshed, and the picture box is cleared and hidden
        ' so an earlier image does not remain on screen.
        If FoundPdfFileStatus = 1 Then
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
            ' Image.FromFile keeps the source file open for as long as the Image object lives, so
            ' the file in PrintSetting stays in use while it is displayed. Because of On Error
            ' Resume Next, a file that fails to load leaves Image1 visible but empty.
            Image1.Image = Image.FromFile(filrpt)
        End If

        filrpt = Nothing
        filename1PDF = Nothing
        filename1JPG = Nothing
        filename1JPEG = Nothing
        filename1BMP = Nothing
        filename1GIF = Nothing
        filename1PNG = Nothing
        FoundPdfFileStatus = 0
        BillType = Nothing

    End Sub


    ''' <summary>
    ''' Maps a bill code string to a bill-type name through an If/ElseIf chain of exact matches. For
    ''' example, "3101" gives "CREDITNOTE" and "62001" gives "CLAIM". Empty text, "0" and unlisted
    ''' codes return "". Unlike its neighbours, this function has no On Error statement, though
    ''' nothing in it is expected to raise.
    ''' </summary>
    Function mkm_getWindowBillType(ByRef billcode As String) As String

        mkm_getWindowBillType = ""


        If billcode = "" Or billcode = "0" Then
            mkm_getWindowBillType = ""
        Else
            If billcode = "1101" Then
                mkm_getWindowBillType = "SALE"

            ElseIf billcode = "1201" Then
                mkm_getWindowBillType = "PACKINGSLIP"

            ElseIf billcode = "1301" Then
                mkm_getWindowBillType = "SALEORDER"

            ElseIf billcode = "1401" Then
                mkm_getWindowBillType = "SAMPLE"

            ElseIf billcode = "1501" Then
                mkm_getWindowBillType = "MONEYRECEIPT"

            ElseIf billcode = "2101" Then
                mkm_getWindowBillType = "PURCHASE"

            ElseIf billcode = "2201" Then
                mkm_getWindowBillType = "CHALLAN"

            ElseIf billcode = "2401" Then
                mkm_getWindowBillType = "ORDERFORM"

            ElseIf billcode = "3101" Then
                mkm_getWindowBillType = "CREDITNOTE"


            ElseIf billcode = "3201" Then
                mkm_getWindowBillType = "TRANSFERIN"

            ElseIf billcode = "3301" Then
                mkm_getWindowBillType = "TRANSFEROUT"

            ElseIf billcode = "3401" Then
                mkm_getWindowBillType = "REPLACEIN"

            ElseIf billcode = "3501" Then
                mkm_getWindowBillType = "REPLACEOUT"

            ElseIf billcode = "3601" Then
                mkm_getWindowBillType = "SHORTAGE"

            ElseIf billcode = "3701" Then
                mkm_getWindowBillType = "SURPLUS"

            ElseIf billcode = "3801" Then
                mkm_getWindowBillType = "BREAKAGE"

            ElseIf billcode = "3901" Then
                mkm_getWindowBillType = "GODOWNTRANSFER"

            ElseIf billcode = "31001" Then
                mkm_getWindowBillType = "QUOTATION"

            ElseIf billcode = "31101" Then
                mkm_getWindowBillType = "HOLD"

            ElseIf billcode = "31201" Then
                mkm_getWindowBillType = "RELEASE"

            ElseIf billcode = "31301" Then
                mkm_getWindowBillType = "DEBITNOTE"

            ElseIf billcode = "5101" Then
                mkm_getWindowBillType = "VOUCHER"

            ElseIf billcode = "5201" Then
                mkm_getWindowBillType = "JOURNAL"

            ElseIf billcode = "5301" Then
                mkm_getWindowBillType = "MJOURNAL"

            ElseIf billcode = "1801" Then
                mkm_getWindowBillType = "BILLCOLLECTION"

            ElseIf billcode = "6101" Then
                mkm_getWindowBillType = "COMMISSION"

            ElseIf billcode = "62001" Then
                mkm_getWindowBillType = "CLAIM"

            End If

        End If


    End Function

    ''' <summary>
    ''' Clicking the preview picture passes the current record-name text, unchecked, to
    ''' mkmShowPreview.
    ''' </summary>
    Private Sub PicWinPreview_Click(sender As Object, e As EventArgs) Handles PicWinPreview.Click
        On Error Resume Next
        mkmShowPreview(TxtRecordName.Text)
    End Sub

    ''' <summary>
    ''' Selecting all the text lets the next keystroke replace the whole record name. The lime
    ''' background marks the active field, and the form-level showImage flag is cleared whenever
    ''' this box gets focus.
    ''' </summary>
    Private Sub TxtRecordName_GotFocus(sender As Object, e As EventArgs) Handles TxtRecordName.GotFocus
        TxtRecordName.SelectAll()
        TxtRecordName.BackColor = Color.Lime
        showImage = False
    End Sub


    ''' <summary>
    ''' The key event goes to DateFormatDll.Keyb first. Space then sets Checked to True; this
    ''' handler never sets it back to False.
    ''' </summary>
    Private Sub ChkProductDetailsHeader_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkProductDetailsHeader.KeyDown
        DateFormatDll.Keyb(e)
        If e.KeyCode = Keys.Space Then
            ChkProductDetailsHeader.Checked = True
        End If
    End Sub

    Private Sub ChkProductDetailsHeader_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkProductDetailsHeader.KeyPress
        On Error Resume Next
        ' Asc(e.KeyChar) is 13 for Enter, which equals the numeric value of Keys.Enter. Enter
        ' moves focus to whichever orientation button is checked; any other key, or Enter with
        ' neither button checked, sends focus to RdPortrait.
        If Asc(e.KeyChar) = Keys.Enter And RdPortrait.Checked = True Then
            RdPortrait.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Enter And RdLandscape.Checked = True Then
            RdLandscape.Focus()
        Else
            RdPortrait.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the proposed column range does not collide with any other column, and
    ''' False on the first overlap found. The return type is undeclared, so the Boolean comes back
    ''' as Object. txtPValue is read with Val, so blank, non-numeric or zero text returns True
    ''' before any check. txtP is the name of the control being edited; curPos and curSize give the
    ''' proposed start and width.
    ''' </summary>
    Function RkDuplicatePosSize(txtPValue As String, ByVal txtP As String, curSize As Integer, curPos As Integer)
        If Val(txtPValue) = 0 Then
            Return True
        End If

        ' ArrPrev and ArrCur are parallel lists: entry i of ArrPrev names a column's position text
        ' box, and entry i of ArrCur names its size text box, or holds "" when the column has no
        ' size box. Entries must be added in pairs so the indexes stay aligned.
        Dim ArrCur As New ArrayList
        Dim ArrPrev As New ArrayList

        ArrPrev.Add("TextSlNoPos")
        ArrCur.Add("")

        ArrPrev.Add("TextProductNamePos")
        ArrCur.Add("TextProductNameSize")

        ArrPrev.Add("TextProductCodePos")
        ArrCur.Add("TextProductCodeSize")

        ArrPrev.Add("TxtProductHsnPos")
        ArrCur.Add("TxtProductHsnSize")

        ArrPrev.Add("TextMfgPos")
        ArrCur.Add("TextMfgSize")

        ArrPrev.Add("TextPackingPos")
        ArrCur.Add("TextPackingSize")

        ArrPrev.Add("TextBatchNoPos")
        ArrCur.Add("TextBatchNoSize")

        ArrPrev.Add("TextBatchtoPrintPos")
        ArrCur.Add("TextBatchtoPrintSize")

        ArrPrev.Add("TextQuantityPos")
        ArrCur.Add("")

        ArrPrev.Add("TextFreePos")
        ArrCur.Add("")

        ArrPrev.Add("TextRplPos")
        ArrCur.Add("TextRplSize")

        ArrPrev.Add("TextPackQtyPos")
        ArrCur.Add("TextPackQtySize")

        ArrPrev.Add("TxtPieceQtyPos")
        ArrCur.Add("")

        ArrPrev.Add("TextTotQtyPos")
        ArrCur.Add("")

        ArrPrev.Add("TextRackPos")
        ArrCur.Add("TextRackSize")

        ArrPrev.Add("TextMfgDatePos")
        ArrCur.Add("")

        ArrPrev.Add("TextExpDatePos")
        ArrCur.Add("")

        ArrPrev.Add("TextexptoprintPos")
        ArrCur.Add("")

        ArrPrev.Add("TextMrpPos")
        ArrCur.Add("")

        ArrPrev.Add("TextSaleRatePos")
        ArrCur.Add("TextSaleRateSize")

        ArrPrev.Add("TextTradeRatePos")
        ArrCur.Add("TextTradeRateSize")

        ArrPrev.Add("TextInterestRatePos")
        ArrCur.Add("TextInterestRateSize")

        ArrPrev.Add("TextTaxRatePos")
        ArrCur.Add("TextTaxRateSize")

        ArrPrev.Add("TxtCaseRatePos")
        ArrCur.Add("")

        ArrPrev.Add("TxtNetSaleRatePos")
        ArrCur.Add("")

        ArrPrev.Add("TxtAmountRatePos")
        ArrCur.Add("")

        ArrPrev.Add("TextMRPTotalPos")
        ArrCur.Add("")

        ArrPrev.Add("TextMRPTotalSize")
        ArrCur.Add("")

        ArrPrev.Add("TextNetSaleAmtPos")
        ArrCur.Add("")

        ArrPrev.Add("TextTRateAmountPos")
        ArrCur.Add("TextTRateAmountSize")

        ArrPrev.Add("TextTaxAmountPos")
        ArrCur.Add("")

        ArrPrev.Add("TextFreeAmtPos")
        ArrCur.Add("TextFreeAmtSize")

        ArrPrev.Add("TextMarginAmtPos")
        ArrCur.Add("TextMarginAmtSize")

        ArrPrev.Add("TextTotMarginAmtPos")
        ArrCur.Add("TextTotMarginAmtSize")

        ArrPrev.Add("TextWeightPos")
        ArrCur.Add("TextWeightSize")

        ArrPrev.Add("TxtUnitPos")
        ArrCur.Add("")

        ArrPrev.Add("TextProdCompPos")
        ArrCur.Add("TextProdCompSize")

        ArrPrev.Add("TextdispertotPos")
        ArrCur.Add("TextdispertotSize")

        ArrPrev.Add("TextCompositionPos")
        ArrCur.Add("TextCompositionSize")

        ArrPrev.Add("TextGodownPos")
        ArrCur.Add("TextGodownSize")

        ArrPrev.Add("TextShortPos")
        ArrCur.Add("")

        ArrPrev.Add("TextCasesPos")
        ArrCur.Add("")

        ArrPrev.Add("TextPackInvPos")
        ArrCur.Add("")

        ArrPrev.Add("TextPrivateMarkPos")
        ArrCur.Add("")

        ArrPrev.Add("TextLeakagePos")
        ArrCur.Add("")

        ArrPrev.Add("TxtSalesManPos")
        ArrCur.Add("TxtSalesManSize")


        ArrPrev.Add("TxtCGSTTaxPerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtCGSTTaxPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtSGSTTaxPerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtSGSTTaxPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtIGSTTaxPerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtIGSTTaxPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtCessTaxPerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtCessTaxPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtSpecificcessTaxPerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtSpecificcessTaxPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtTaxableAmtPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtDiscountRatePos")
        ArrCur.Add("")

        ArrPrev.Add("TextDiscountAmtPos")
        ArrCur.Add("")

        ArrPrev.Add("TextTradeDiscountPos")
        ArrCur.Add("")

        ArrPrev.Add("TextTradeDisAmtPos")
        ArrCur.Add("TextTradeDisAmtSize")

        ArrPrev.Add("TxtDiscount3PerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtDiscount3AmtPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtDiscount4PerPos")
        ArrCur.Add("")

        ArrPrev.Add("TxtDiscount4AmtPos")
        ArrCur.Add("")

        ArrPrev.Add("TextDiscountRSPos")
        ArrCur.Add("TextDiscountRSSize")

        ArrPrev.Add("TextDiscountRsqtyPos")
        ArrCur.Add("TextDiscountRsqtySize")

        ArrPrev.Add("TextDisForNetPos")
        ArrCur.Add("TextDisForNetSize")



        ' Current range runs from curPos to curPos + curSize. For example, curPos 10 and curSize 5
        ' give 10..15.
        Dim intCurStartPos As Integer = curPos
        Dim intCurEndPos As Integer = curPos + curSize
        Dim intStartPos As Integer
        Dim intEndPos As Integer


        ' Only the two endpoints of the current range are tested against each other column's
        ' range, and both bounds are inclusive. Example: a current range of 10..15 against
        ' TextProductNamePos 12 and TextProductNameSize 20 (range 12..32). The end 15 lies within
        ' 12..32, so the function returns False.
        For i As Integer = 0 To ArrPrev.Count - 1
            ' A pair is skipped when either its position name or its size name equals txtP, so a
            ' column is never compared with itself, whether the position or the size box is being
            ' edited.
            If ArrPrev(i) = txtP Then Continue For
            If ArrCur(i) = txtP Then Continue For
            intStartPos = 0
            intEndPos = 0
            Dim objLine1 As Control
            ' Controls.Find with True searches nested containers, and (0) takes the first match.
            ' Every listed name must exist somewhere on the form, or the index raises an error,
            ' because this function has no On Error handler.
            Dim objLine As Control = Me.Controls.Find(ArrPrev(i), True)(0)
            intStartPos = Val(objLine.Text)
            ' A column with no size box keeps intEndPos at 0. Its range is then start..0, which no
            ' positive current start or end can fall inside, so such columns never cause a False.
            If ArrCur(i) <> "" Then
                objLine1 = Me.Controls.Find(ArrCur(i), True)(0)
                ' The other column's end is its position text plus its size text, both read with
                ' Val. For example, position "12" and size "20" give an end of 32.
                intEndPos = Val(objLine.Text) + Val(objLine1.Text)
            End If
            ' A zero start or end is not tested at all, so a column placed at 0 cannot collide
            ' through that endpoint.
            If Val(intCurStartPos) > 0 Then
                If Val(intCurStartPos) >= Val(intStartPos) And Val(intCurStartPos) <= Val(intEndPos) Then
                    Return False
                End If
            End If
            If Val(intCurEndPos) > 0 Then
                If Val(intCurEndPos) >= Val(intStartPos) And Val(intCurEndPos) <= Val(intEndPos) Then
                    Return False
                End If
            End If
        Next
        ' Reached only when no other column's range contains either endpoint of the current range.
        Return True
    End Function
End Class
