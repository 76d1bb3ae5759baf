' Handlers and helpers for a form that edits named print-parameter records, each stored as a row
' of the distributionparameter table. The invoice-type combo box is checked on leaving and filled
' on double-click from one of two type lists, and RdbCR13Rpt picks which list applies. Clicking
' PicWinRecName opens a small panel for a new record name, and BtnSave then copies the row named
' in TxtRecordName under that new name. Lookup functions turn type names into numeric bill-code
' strings, and the clear routines put the controls of each layout back to their default state.
Imports Ionic.Zip
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports ADODB
Imports System.Drawing.Printing

Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows
Imports CrystalDecisions.Windows.Forms

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Private Sub TxtInvoceType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmbInvoceType.Validating
        ' Any error in this handler is skipped and the control keeps its text, so leaving the box
        ' can fail open.
        On Error Resume Next
        Dim Vcml As String = String.Empty

        ' The text is trimmed and lowercased, and each literal below is lowercased too, so the
        ' test ignores case: " sale " and "Sale" both pass.
        Vcml = CmbInvoceType.Text.Trim.ToLower

        ' With RdbCR13Rpt checked, the accepted names are the wider list, which adds PRESCRIPTION,
        ' SCHEMECIRCULAR, EMI, COMMITMENT, LRDISPATCH and INVENTORY. This list must match the one
        ' offered by CmbInvoceType_DoubleClick.
        If RdbCR13Rpt.Checked = True Then
            If Vcml = "SALE".ToLower Then
                Exit Sub
            ElseIf Vcml = "PACKINGSLIP".ToLower Then
                Exit Sub
            ElseIf Vcml = "SALEORDER".ToLower Then
                Exit Sub
            ElseIf Vcml = "SAMPLE".ToLower Then
                Exit Sub
            ElseIf Vcml = "MONEYRECEIPT".ToLower Then
                Exit Sub
            ElseIf Vcml = "PURCHASE".ToLower Then
                Exit Sub
            ElseIf Vcml = "CHALLAN".ToLower Then
                Exit Sub
            ElseIf Vcml = "ORDERFORM".ToLower Then
                Exit Sub
            ElseIf Vcml = "CREDITNOTE".ToLower Then
                Exit Sub
            ElseIf Vcml = "TRANSFERIN".ToLower Then
                Exit Sub
            ElseIf Vcml = "TRANSFEROUT".ToLower Then
                Exit Sub
            ElseIf Vcml = "REPLACEIN".ToLower Then
                Exit Sub
            ElseIf Vcml = "REPLACEOUT".ToLower Then
                Exit Sub
            ElseIf Vcml = "SHORTAGE".ToLower Then
                Exit Sub
            ElseIf Vcml = "SURPLUS".ToLower Then
                Exit Sub
            ElseIf Vcml = "BREAKAGE".ToLower Then
                Exit Sub
            ElseIf Vcml = "GODOWNTRANSFER".ToLower Then
                Exit Sub
            ElseIf Vcml = "QUOTATION".ToLower Then
                Exit Sub
            ElseIf Vcml = "HOLD".ToLower Then
                Exit Sub
            ElseIf Vcml = "RELEASE".ToLower Then
                Exit Sub
            ElseIf Vcml = "VOUCHER".ToLower Then
                Exit Sub
            ElseIf Vcml = "JOURNAL".ToLower Then
                Exit Sub
            ElseIf Vcml = "MJOURNAL".ToLower Then
                Exit Sub
            ElseIf Vcml = "BILLCOLLECTION".ToLower Then
                Exit Sub
            ElseIf Vcml = "COMMISSION".ToLower Then
                Exit Sub
            ElseIf Vcml = "CLAIM".ToLower Then
                Exit Sub
            ElseIf Vcml = "DEBITNOTE".ToLower Then
                Exit Sub
            ElseIf Vcml = "PRESCRIPTION".ToLower Then
                Exit Sub
            ElseIf Vcml = "SCHEMECIRCULAR".ToLower Then
                Exit Sub
            ElseIf Vcml = "EMI".ToLower Then
                Exit Sub
            ElseIf Vcml = "COMMITMENT".ToLower Then
                Exit Sub
            ElseIf Vcml = "LRDISPATCH".ToLower Then
                Exit Sub
            ElseIf Vcml = "INVENTORY".ToLower Then
                Exit Sub
            ElseIf Vcml = "" Then
                Exit Sub
            Else
                MsgBox("Invalid Entry")
                ' Cancelling the Validating event keeps focus in the combo box until the user
                ' enters a valid name or clears the box.
                e.Cancel = True
                CmbInvoceType.Focus()
            End If
        Else
            ' Without CR13 the accepted names stop at DEBITNOTE, so a CR13-only name such as "EMI"
            ' shows "Invalid Entry" here.
            If Vcml = "SALE".ToLower Then
                Exit Sub
            ElseIf Vcml = "PACKINGSLIP".ToLower Then
                Exit Sub
            ElseIf Vcml = "SALEORDER".ToLower Then
                Exit Sub
            ElseIf Vcml = "SAMPLE".ToLower Then
                Exit Sub
            ElseIf Vcml = "MONEYRECEIPT".ToLower Then
                Exit Sub
            ElseIf Vcml = "PURCHASE".ToLower Then
                Exit Sub
            ElseIf Vcml = "CHALLAN".ToLower Then
                Exit Sub
            ElseIf Vcml = "ORDERFORM".ToLower Then
                Exit Sub
            ElseIf Vcml = "CREDITNOTE".ToLower Then
                Exit Sub
            ElseIf Vcml = "TRANSFERIN".ToLower Then
                Exit Sub
            ElseIf Vcml = "TRANSFEROUT".ToLower Then
                Exit Sub
            ElseIf Vcml = "REPLACEIN".ToLower Then
                Exit Sub
            ElseIf Vcml = "REPLACEOUT".ToLower Then
                Exit Sub
            ElseIf Vcml = "SHORTAGE".ToLower Then
                Exit Sub
            ElseIf Vcml = "SURPLUS".ToLower Then
                Exit Sub
            ElseIf Vcml = "BREAKAGE".ToLower Then
                Exit Sub
            ElseIf Vcml = "GODOWNTRANSFER".ToLower Then
                Exit Sub
            ElseIf Vcml = "QUOTATION".ToLower Then
                Exit Sub
            ElseIf Vcml = "HOLD".ToLower Then
                Exit Sub
            ElseIf Vcml = "RELEASE".ToLower Then
                Exit Sub
            ElseIf Vcml = "VOUCHER".ToLower Then
                Exit Sub
            ElseIf Vcml = "JOURNAL".ToLower Then
                Exit Sub
            ElseIf Vcml = "MJOURNAL".ToLower Then
                Exit Sub
            ElseIf Vcml = "BILLCOLLECTION".ToLower Then
                Exit Sub
            ElseIf Vcml = "COMMISSION".ToLower Then
                Exit Sub
            ElseIf Vcml = "CLAIM".ToLower Then
                Exit Sub
            ElseIf Vcml = "DEBITNOTE".ToLower Then
                Exit Sub
            ElseIf Vcml = "" Then
                Exit Sub
            Else
                MsgBox("Invalid Entry")
                e.Cancel = True
                CmbInvoceType.Focus()
            End If
        End If
    End Sub

    Private Sub CmbInvoceType_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbInvoceType.DoubleClick
        On Error Resume Next
        Dim vcmlString As String = String.Empty

        ' These comma-separated lists must hold the same names, in the same two sets, that
        ' TxtInvoceType_Validating accepts. A name added to one place and not the other would be
        ' offered on double-click but then rejected on leaving the box.
        If RdbCR13Rpt.Checked = True Then
            vcmlString = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE,TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE,VOUCHER,JOURNAL,MJOURNAL,BILLCOLLECTION,COMMISSION,CLAIM,DEBITNOTE,PRESCRIPTION,SCHEMECIRCULAR,EMI,COMMITMENT,LRDISPATCH,INVENTORY"
        Else
            vcmlString = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE,TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE,VOUCHER,JOURNAL,MJOURNAL,BILLCOLLECTION,COMMISSION,CLAIM,DEBITNOTE"
        End If

        ' The combo box, the list, a caption and TxtRecordName are handed to the shared selection
        ' window.
        Sk_ModSelection.Sk_SelectionwindowTx(CmbInvoceType, vcmlString, "Invoice Type", TxtRecordName)
    End Sub

    Private Sub BtnAccept_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.GotFocus
        ' Every button and the new-name box in this form show focus by color: red while focused,
        ' lime otherwise.
        BtnAccept.BackColor = Color.Red
    End Sub

    Private Sub BtnAccept_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.LostFocus
        BtnAccept.BackColor = Color.Lime
    End Sub

    ' Esc on Accept goes back to the invoice type, as the other layout's ButtonAccept goes to its
    ' TextInvoiceType.
    Private Sub BtnAccept_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BtnAccept.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then CmbInvoceType.Focus()
    End Sub

    Private Sub BtnDelete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDelete.GotFocus
        BtnDelete.BackColor = Color.Red
    End Sub

    Private Sub BtnDelete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDelete.LostFocus
        BtnDelete.BackColor = Color.Lime
    End Sub

    Private Sub BtnClose_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.GotFocus
        BtnClose.BackColor = Color.Red
    End Sub

    Private Sub BtnClose_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.LostFocus
        BtnClose.BackColor = Color.Lime
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim Str1 As String = String.Empty
        Dim str2 As String = String.Empty
        Dim RetVal As Integer
        Dim pstFavourChequeIn As Integer = 0
        Dim pstPrintPartyCurrentBalance As Integer = 0
        Dim pstPrintCompanyOwner As Integer = 0
        Dim pstOrderbyproductentry As Integer = 0
        Dim pstPrePrintedInvoce As Integer = 0
        Dim pstPrintsMode As Integer = 0

        Dim pstCustomPaperSizeAndPageMargin As Integer = 0

        Dim pstAdjustmentDetails As Integer = 0
        Dim pstProductDetailsHeader As Integer
        Dim VcmlBillcode As String = String.Empty

        ' Each option is turned into a numeric code. For example, a checked party-balance box
        ' gives 2, landscape gives print mode 2, and a checked custom-paper box gives 256.
        If ChkPrintPartyCurrentBalance.Checked = True Then
            pstPrintPartyCurrentBalance = 2
        ElseIf ChkPrintPartyCurrentBalance.Checked = False Then
            pstPrintPartyCurrentBalance = 0
        End If
        If RdCompanyWise.Checked = True Then
            pstPrintCompanyOwner = 0
        ElseIf RdCompanyWise.Checked = False Then
            pstPrintCompanyOwner = 1
        End If
        If RdOrderByProductEntry.Checked = True Then
            pstOrderbyproductentry = 0
        ElseIf RdOrderByProductEntry.Checked = False Then
            pstOrderbyproductentry = 1
        End If
        If ChkPrePrintedInvoce.Checked = True Then
            pstPrePrintedInvoce = 1
        ElseIf ChkPrePrintedInvoce.Checked = False Then
            pstPrePrintedInvoce = 0
        End If
        If RdPortrait.Checked = True Then
            pstPrintsMode = 1
        ElseIf RdPortrait.Checked = False Then
            pstPrintsMode = 2
        End If
        If ChkCustomPaperSizeAndPageMargin.Checked = True Then
            pstCustomPaperSizeAndPageMargin = 256
        ElseIf ChkCustomPaperSizeAndPageMargin.Checked = False Then
            pstCustomPaperSizeAndPageMargin = 0
        End If
        If ChkPrintAdjustmentDetails.Checked = True Then
            pstAdjustmentDetails = -1
        ElseIf ChkPrintAdjustmentDetails.Checked = False Then
            pstAdjustmentDetails = 0
        End If
        ' Checked boxes for adjustment details and the product header give -1 here, not 1.
        If ChkProductDetailsHeader.Checked = True Then
            pstProductDetailsHeader = -1
        ElseIf ChkProductDetailsHeader.Checked = False Then
            pstProductDetailsHeader = 0
        End If

        ' JK_getBillcode compares the raw combo text exactly and is case-sensitive. So "sale"
        ' passes validation but maps to "0", while "SALE" maps to "1101".
        VcmlBillcode = JK_getBillcode(CmbInvoceType.Text)

        ' INSERT ... SELECT copies the listed columns from the row named in TxtRecordName into a
        ' new row named from TxtNewRecordName. Single quotes in both names are doubled so they
        ' stay inside the SQL string literals. If no row has the source name, nothing is inserted,
        ' and columns left out of the list are not copied.
        str2 = "Insert into distributionparameter(RemarksStyle,recordname,HeadLine10,InWordsPosition,Hlinestyle,productorder,printcreditadj,customfooter,productheader, pheadertype,bottomlinestyle,line10,line11,line12,line13,Line14,line15)" _
              + "" & " select RemarksStyle,'" + TxtNewRecordName.Text.Trim().Replace("'", "''") + "' as recordname,HeadLine10,InWordsPosition,Hlinestyle,productorder,printcreditadj,customfooter,productheader, pheadertype,bottomlinestyle,line10,line11,line12,line13,Line14,line15" _
              + "" & " from distributionparameter where recordname='" + TxtRecordName.Text.Trim().Replace("'", "''") + "'"


        ' MsgBox returns a MsgBoxResult, which is kept here as a string and compared with vbYes.
        ' On No, nothing runs and the new-name panel stays open with its text.
        Str1 = MsgBox("Do You Want To Make New Record Name?", vbQuestion + vbYesNo)
        If Str1 = vbYes Then
            ' The result of pmsRunSQLQuery is stored in RetVal but is not checked before the panel
            ' is cleared and hidden.
            RetVal = pmsRunSQLQuery(str2, G_con1, False)
            TxtNewRecordName.Text = ""
            PnlWinNewRec.Visible = False
            TxtRecordName.Focus()
        End If
    End Sub

    Private Sub BtnSave_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.GotFocus
        BtnSave.BackColor = Color.Red
    End Sub

    Private Sub BtnSave_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.LostFocus
        BtnSave.BackColor = Color.Lime
    End Sub

    Private Sub PicWinRecName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicWinRecName.Click
        Dim L As New Point

        ' The panel is placed 15 pixels left of and 29 pixels above the record-name box. For a box
        ' at (120, 60) the panel opens at (105, 31), over the box.
        L = New Point(TxtRecordName.Left - 15, TxtRecordName.Top - 29)
        PnlWinNewRec.Location = L
        PnlWinNewRec.Visible = True
        ' The new-name box is cleared each time the panel opens, so a name typed earlier and
        ' closed without saving does not carry over.
        TxtNewRecordName.Text = ""
        TxtNewRecordName.Focus()
    End Sub

    Private Sub TxtNewRecordName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNewRecordName.GotFocus
        TxtNewRecordName.BackColor = Color.Lime
    End Sub

    Private Sub TxtNewRecordName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNewRecordName.LostFocus
        TxtNewRecordName.BackColor = Color.White
    End Sub

    Private Sub BtnCloseNewRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCloseNewRecord.Click
        ' Closing the panel without saving clears the new name and returns focus to the source
        ' record name, matching the cleanup BtnSave does after a copy.
        TxtNewRecordName.Text = ""
        PnlWinNewRec.Visible = False
        TxtRecordName.Focus()
    End Sub


    ''' <summary>
    ''' Maps an exact, case-sensitive type name to a code string that ends in 01, such as SALE to
    ''' "1101" and QUOTATION to "31001". Empty, unknown and differently-cased names all give "0". It
    ''' holds the non-CR13 types only, so PRESCRIPTION and the other CR13-only types return "0".
    ''' </summary>
    Public Function JK_getBillcode(ByRef billType As String) As String
        Dim rtnStr As String = ""
        ' The argument is passed ByRef but never changed, so the caller's string stays the same.
        If billType = "" Then
            rtnStr = "0"
        ElseIf billType = "SALE" Then
            rtnStr = "1101"
        ElseIf billType = "PACKINGSLIP" Then
            rtnStr = "1201"
        ElseIf billType = "SALEORDER" Then
            rtnStr = "1301"
        ElseIf billType = "SAMPLE" Then
            rtnStr = "1401"
        ElseIf billType = "MONEYRECEIPT" Then
            rtnStr = "1501"
        ElseIf billType = "PURCHASE" Then
            rtnStr = "2101"
        ElseIf billType = "CHALLAN" Then
            rtnStr = "2201"
        ElseIf billType = "ORDERFORM" Then
            rtnStr = "2401"
        ElseIf billType = "CREDITNOTE" Then
            rtnStr = "3101"
        ElseIf billType = "TRANSFERIN" Then
            rtnStr = "3201"
        ElseIf billType = "TRANSFEROUT" Then
            rtnStr = "3301"
        ElseIf billType = "REPLACEIN" Then
            rtnStr = "3401"
        ElseIf billType = "REPLACEOUT" Then
            rtnStr = "3501"
        ElseIf billType = "SHORTAGE" Then
            rtnStr = "3601"
        ElseIf billType = "SURPLUS" Then
            rtnStr = "3701"
        ElseIf billType = "BREAKAGE" Then
            rtnStr = "3801"
        ElseIf billType = "GODOWNTRANSFER" Then
            rtnStr = "3901"
        ElseIf billType = "QUOTATION" Then
            rtnStr = "31001"
        ElseIf billType = "HOLD" Then
            rtnStr = "31101"
        ElseIf billType = "RELEASE" Then
            rtnStr = "31201"
        ElseIf billType = "DEBITNOTE" Then
            rtnStr = "31301"
        ElseIf billType = "VOUCHER" Then
            rtnStr = "5101"
        ElseIf billType = "JOURNAL" Then
            rtnStr = "5201"
        ElseIf billType = "MJOURNAL" Then
            rtnStr = "5301"
        ElseIf billType = "BILLCOLLECTION" Then
            rtnStr = "1801"
        ElseIf billType = "COMMISSION" Then
            rtnStr = "6101"
        ElseIf billType = "CLAIM" Then
            rtnStr = "62001"

        Else
            rtnStr = "0"
        End If
        Return rtnStr
    End Function

    ''' <summary>
    ''' Mirrors JK_getBillcode for the CR13 layout, with each code ending in 02 instead of 01: SALE
    ''' gives "1102" and CLAIM gives "62002". It also adds the six CR13-only types, from
    ''' PRESCRIPTION "6302" to INVENTORY "6802". Matching is exact and case-sensitive, and anything
    ''' else gives "0".
    ''' </summary>
    Public Function RkGetNewBillcodeForCR13(ByRef billType As String) As String
        Dim rtnStr As String = ""
        If billType = "" Then
            rtnStr = "0"
        ElseIf billType = "SALE" Then
            rtnStr = "1102"
        ElseIf billType = "PACKINGSLIP" Then
            rtnStr = "1202"
        ElseIf billType = "SALEORDER" Then
            rtnStr = "1302"
        ElseIf billType = "SAMPLE" Then
            rtnStr = "1402"
        ElseIf billType = "MONEYRECEIPT" Then
            rtnStr = "1502"
        ElseIf billType = "PURCHASE" Then
            rtnStr = "2102"
        ElseIf billType = "CHALLAN" Then
            rtnStr = "2202"
        ElseIf billType = "ORDERFORM" Then
            rtnStr = "2402"
        ElseIf billType = "CREDITNOTE" Then
            rtnStr = "3102"
        ElseIf billType = "TRANSFERIN" Then
            rtnStr = "3202"
        ElseIf billType = "TRANSFEROUT" Then
            rtnStr = "3302"
        ElseIf billType = "REPLACEIN" Then
            rtnStr = "3402"
        ElseIf billType = "REPLACEOUT" Then
            rtnStr = "3502"
        ElseIf billType = "SHORTAGE" Then
            rtnStr = "3602"
        ElseIf billType = "SURPLUS" Then
            rtnStr = "3702"
        ElseIf billType = "BREAKAGE" Then
            rtnStr = "3802"
        ElseIf billType = "GODOWNTRANSFER" Then
            rtnStr = "3902"
        ElseIf billType = "QUOTATION" Then
            rtnStr = "31002"
        ElseIf billType = "HOLD" Then
            rtnStr = "31102"
        ElseIf billType = "RELEASE" Then
            rtnStr = "31202"
        ElseIf billType = "DEBITNOTE" Then
            rtnStr = "31302"
        ElseIf billType = "VOUCHER" Then
            rtnStr = "5102"
        ElseIf billType = "JOURNAL" Then
            rtnStr = "5202"
        ElseIf billType = "MJOURNAL" Then
            rtnStr = "5302"
        ElseIf billType = "BILLCOLLECTION" Then
            rtnStr = "1802"
        ElseIf billType = "COMMISSION" Then
            rtnStr = "6102"
        ElseIf billType = "CLAIM" Then
            rtnStr = "62002"
        ElseIf billType = "PRESCRIPTION" Then
            rtnStr = "6302"
        ElseIf billType = "SCHEMECIRCULAR" Then
            rtnStr = "6402"
        ElseIf billType = "EMI" Then
            rtnStr = "6502"
        ElseIf billType = "COMMITMENT" Then
            rtnStr = "6602"
        ElseIf billType = "LRDISPATCH" Then
            rtnStr = "6702"
        ElseIf billType = "INVENTORY" Then
            rtnStr = "6802"
        Else
            rtnStr = "0"
        End If
        Return rtnStr
    End Function

    ''' <summary>
    ''' Reads the code from the database, not from a fixed table. It takes RemarksStyle from the
    ''' first reportname row whose report_name equals billType, with quotes doubled for the SQL
    ''' literal.
    ''' </summary>
    Public Function Rk_GetBillcodeForReport(ByRef billType As String) As String
        On Error Resume Next
        Dim RkDs As New DataTable
        Dim rtnStr As String = String.Empty
        Dim QueryStr As String = String.Empty
        Dim LInt As Integer = 0

        QueryStr = "Select RemarksStyle From reportname Where report_name='" + Replace(billType, "'", "''") + "'"
        RkDs = pmsFillDataTable(QueryStr, pms.ADOStrcnn)
        LInt = RkDs.Rows.Count
        If LInt > 0 Then
            ' With several matching rows, only the first returned row counts, and the query does
            ' not fix an order. With no rows the code is "0".
            rtnStr = RkDs.Rows(0).Item("RemarksStyle").ToString
        Else
            rtnStr = "0"
        End If

        Return rtnStr
    End Function

    ''' <summary>
    ''' Only the name "BARCODE", in any case, maps to "9002". Empty and every other name give "0".
    ''' </summary>
    Public Function Rk_GetBillcodeForBarCode(ByRef billType As String) As String
        On Error Resume Next
        Dim rtnStr As String = ""
        If billType = "" Then
            rtnStr = "0"
        Else
            If billType.ToUpper = "BARCODE" Then
                rtnStr = "9002"
            Else
                rtnStr = "0"
            End If
        End If

        Return rtnStr
    End Function

    Private Sub TxtRecordName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRecordName.TextChanged
        ' Whitespace-only or empty text resets the form. RK_WindowClear sets the text to "", so
        ' for "  " the handler runs once more with "", clears again, and stops because setting ""
        ' again does not change the text.
        If TxtRecordName.Text.Trim.Length = 0 Then RK_WindowClear()
        ' This separately checks TextReCordName and resets the ButtonAccept caption, whatever
        ' TxtRecordName holds.
        If TextReCordName.Text = "" Then ButtonAccept.Text = "&Accept"
    End Sub

    ''' <summary>
    ''' Declared as a Function with no return type or Return, so it returns Nothing. Callers use it
    ''' only for its side effects.
    ''' </summary>
    Public Function RK_WindowClear()
        ' A failing step is skipped so that the rest of the controls are still reset.
        On Error Resume Next

        ' Clearing the record name here raises TxtRecordName_TextChanged, which calls this routine
        ' again once, as traced above.
        TxtRecordName.Text = ""
        Image1.Image = Nothing
        Label22.Text = ""
        Label23.Text = ""

        ' Puts the form back to its default 814 by 622 size along with the rest of its state.
        Size = New Size(814, 622)
        TxtRptFileName.Text = ""

        ChkPrintPartyCurrentBalance.Checked = False
        ' Setting each radio pair explicitly leaves the defaults as company-wise, order by product
        ' entry, and portrait, whatever was checked before.
        RdCompanyWise.Checked = True
        RdProductGroupWise.Checked = False
        RdOrderByProductEntry.Checked = True
        RdOrderByProductName.Checked = False

        ChkPrintAdjustmentDetails.Checked = False
        ChkPrePrintedInvoce.Checked = False

        ChkProductDetailsHeader.Checked = False

        RdPortrait.Checked = True
        RdLandscape.Checked = False

        ChkCustomPaperSizeAndPageMargin.Checked = False
        TxtHeight.Text = ""
        TxtWidth.Text = ""
        TxtTop.Text = ""
        TxtBottom.Text = ""
        TxtLeft.Text = ""
        TxtRight.Text = ""

        TxtRecordName.Focus()
        ' The & makes Alt+A the button's keyboard shortcut.
        BtnAccept.Text = "&Accept"
    End Function

    ''' <summary>
    ''' Resets the same options as RK_WindowClear but keeps the record name, image, Label22,
    ''' Label23, the form size and the report file name. Focus still goes back to the record-name
    ''' box.
    ''' </summary>
    Public Function RK_WindowReadClear()
        On Error Resume Next
        ChkPrintPartyCurrentBalance.Checked = False
        RdCompanyWise.Checked = True
        RdProductGroupWise.Checked = False
        RdOrderByProductEntry.Checked = True
        RdOrderByProductName.Checked = False

        ChkPrintAdjustmentDetails.Checked = False
        ChkPrePrintedInvoce.Checked = False

        ChkProductDetailsHeader.Checked = False

        RdPortrait.Checked = True
        RdLandscape.Checked = False

        ChkCustomPaperSizeAndPageMargin.Checked = False
        TxtHeight.Text = ""
        TxtWidth.Text = ""
        TxtTop.Text = ""
        TxtBottom.Text = ""
        TxtLeft.Text = ""
        TxtRight.Text = ""

        TxtRecordName.Focus()
        BtnAccept.Text = "&Accept"
    End Function

    ''' <summary>
    ''' The same option reset for the WinRpt controls: custom footer off, portrait, custom paper
    ''' size off and paper and margin boxes blank. The record name is kept, focus goes to
    ''' TxtWinRptRecordName and the caption is set back to "&amp;Accept".
    ''' </summary>
    Public Function rK_WindowReportReadClear()
        On Error Resume Next

        ChkWinRptCustomFooter.Checked = False
        RdbWinRptPortrait.Checked = True
        RdbWinRptLandScape.Checked = False

        ChkWinRptCustomPaperSizeAndPageMargin.Checked = False
        TxtWinRptHeight.Text = ""
        TxtWinRptWidth.Text = ""
        TxtWinRptTop.Text = ""
        TxtWinRptBottom.Text = ""
        TxtWinRptLeft.Text = ""
        TxtWinRptRight.Text = ""

        TxtWinRptRecordName.Focus()
        BtnWinRptAccept.Text = "&Accept"
    End Function

    ''' <summary>
    ''' The same reset for the WinRptBarCode controls, setting footer, orientation, paper size and
    ''' margin boxes to their defaults. Focus returns to TxtWinRptBarCodeRecordName and its Accept
    ''' button shows "&amp;Accept" again.
    ''' </summary>
    Public Function rK_WindowBarCodeReadClear()
        On Error Resume Next

        ChkWinRptBarCodeCustomFooter.Checked = False
        RdbWinRptBarCodePortrait.Checked = True
        RdbWinRptBarCodeLandScape.Checked = False

        ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = False
        TxtWinRptBarCodeHeight.Text = ""
        TxtWinRptBarCodeWidth.Text = ""
        TxtWinRptBarCodeTop.Text = ""
        TxtWinRptBarCodeBottom.Text = ""
        TxtWinRptBarCodeLeft.Text = ""
        TxtWinRptBarCodeRight.Text = ""

        TxtWinRptBarCodeRecordName.Focus()
        BtnWinRptBarCodeAccept.Text = "&Accept"
    End Function

End Class
