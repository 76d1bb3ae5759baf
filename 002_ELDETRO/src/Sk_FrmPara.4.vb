' Runs the parameter-settings form. Each option combo box selects its text on Enter, shows a hint
' about its allowed codes in Label5 and clears it on Leave, while key presses go to the shared
' KeyF routine. On load the combos are filled with their permitted codes and the name/value grid
' is built in a fixed order: it is reset to a header row, filled from the parameter2 table, then
' topped up with default entries for names not yet present. ComboMover serves as an in-place
' editor for the grid and writes its text back into the current cell. Accept writes the parameters
' and then calls the two data-table loaders; Reject clears and closes the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label5 is the hint area shared by the option boxes. An Enter handler fills it and the
    ''' matching Leave handler empties it, so the hint follows focus.
    ''' </summary>
    Private Sub cmbDefPmode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPmode.Enter
        ' With On Error Resume Next, which nearly every handler here uses, a failing line is
        ' skipped silently and execution carries on with the next one.
        On Error Resume Next
        cmbDefPmode.SelectAll()
        Label5.Text = "DEFAULT PRINT MODE:->" & ControlChars.Cr & "1-FOR NORMAL IN PRINT OPTION,2-FOR CONDENSED."
    End Sub

    ''' <summary>
    ''' Key filtering is left to the shared KeyF routine, which each combo KeyPress handler in this
    ''' file calls the same way. Changing the accepted keys there therefore affects all of them.
    ''' </summary>
    Private Sub cmbDefPmode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDefPmode.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub

    Private Sub cmbDefPmode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPmode.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' cmbDistLock is a control array, and GetIndex maps the sender back to its slot. Only slots 0,
    ''' 1 and 3 get a hint; slot 2 selects its text and leaves Label5 as it was. For example,
    ''' focusing cmbDistLock(3) shows the sale-rate lock text.
    ''' </summary>
    Private Sub cmbDistLock_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistLock.Enter
        On Error Resume Next
        Dim Index As Short = cmbDistLock.GetIndex(eventSender)
        cmbDistLock(Index).SelectAll()
        If Index = 0 Then
            Label5.Text = "DISTLOCK:->" & ControlChars.Cr & "1,2,3,4,FOR PARTY BILL LOCKING FOR DEFFRENT TYPE."
        ElseIf Index = 3 Then
            Label5.Text = "LOCK SALE RATE:->" & ControlChars.Cr & "IF VALUE=3 THEN NOT ANY USER ARE ALLOWED ALTER SALERATE WHICH LOGIN GROUP IS MANAGER OR OPERATOR."
        ElseIf Index = 1 Then
            Label5.Text = "LOCK SALE DISCOUNT:->" & ControlChars.Cr & "IF VALUE=3 THEN MANAGER AND OPERATOR GROUP TYPE LONGIN ARE NOT ALLOWED TO EDIT SALE DISCOUNT."
        End If
        ' Resetting Index only clears the local copy and has no effect outside this handler.
        Index = 0
    End Sub

    Private Sub cmbDistLock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDistLock.KeyPress
        On Error Resume Next
        Dim Index As Short = cmbDistLock.GetIndex(eventSender)
        Call KeyF(eventArgs)
        Index = 0
    End Sub

    ''' <summary>
    ''' Clears the hint for the same three slots that Enter fills, so slot 2 leaves Label5 alone on
    ''' both Enter and Leave.
    ''' </summary>
    Private Sub cmbDistLock_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistLock.Leave
        On Error Resume Next
        Dim Index As Integer = cmbDistLock.GetIndex(eventSender)
        If Index = 0 Then
            Label5.Text = ""
        ElseIf Index = 3 Then
            Label5.Text = ""
        ElseIf Index = 1 Then
            Label5.Text = ""
        End If
        Index = 0
    End Sub

    ''' <summary>
    ''' Besides selecting its text, entering this box switches SSTab1 to page index 1, which brings
    ''' the box's page into view when focus arrives from another page.
    ''' </summary>
    Private Sub cmbDistStock_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistStock.Enter
        On Error Resume Next
        cmbDistStock.SelectAll()
        SSTab1.SelectedIndex = 1
        Label5.Text = "DISTSTOCK:->" & ControlChars.Cr & "(-1) FOR ALL BATCH SHOW,2-FOR ONLY STOCK BATCH SHOW."
    End Sub

    ''' <summary>
    ''' Escape moves focus back to TxBatchtoPrint rather than leaving the form.
    ''' </summary>
    Private Sub cmbDistStock_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbDistStock.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then TxBatchtoPrint.Focus()
    End Sub

    Private Sub cmbDistStock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDistStock.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    Private Sub cmbDistStock_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistStock.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Only slot 1 of the cmbProdOrder array has a hint. Load fills slots 0 to 6, and the other
    ''' slots just select their text.
    ''' </summary>
    Private Sub cmbProdOrder_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbProdOrder.Enter
        On Error Resume Next
        Dim Index As Integer = cmbProdOrder.GetIndex(eventSender)
        cmbProdOrder(Index).SelectAll()
        If Index = 1 Then
            Label5.Text = "DISPLAY INFO BAR:->" & ControlChars.Cr & "(-1) DURING SCREAN FOR DISPLAY INFOBAR (0) FOR NO DISPALY."
        End If
        Index = 0
    End Sub

    Private Sub cmbProdOrder_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbProdOrder.KeyPress
        On Error Resume Next
        Dim Index As Short = cmbProdOrder.GetIndex(eventSender)
        Call KeyF(eventArgs)
        Index = 0
    End Sub


    ''' <summary>
    ''' Mirrors the Enter handler: only slot 1 clears Label5.
    ''' </summary>
    Private Sub cmbProdOrder_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbProdOrder.Leave
        On Error Resume Next
        Dim Index As Integer = cmbProdOrder.GetIndex(eventSender)
        If Index = 1 Then
            Label5.Text = ""
        End If
        Index = 0
    End Sub

    Private Sub cmbRndVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbRndVal.Enter
        On Error Resume Next
        cmbRndVal.SelectAll()
        Label5.Text = "ROUNDED VALUE:->" & ControlChars.Cr & "0 FOR ACTUAL AMT.1 FOR ROUNDED ACCORDING, 2 FOR 0.2 IN CONVERT RUPESS."
    End Sub

    Private Sub cmbRndVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbRndVal.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    Private Sub cmbRndVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbRndVal.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Load fills this box with 1, 2 and 3, which match the three codes the hint lists.
    ''' </summary>
    Private Sub cmbSpftCtrl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpftCtrl.Enter
        On Error Resume Next
        cmbSpftCtrl.SelectAll()
        Label5.Text = "SALE PROFIT CONTROL:->" & ControlChars.Cr & "1, FOR MESSAGE DISPLAY,2 FOR MASSAGE NO DISPLAY,3 FOR NO DISPLAY."
    End Sub

    Private Sub cmbSpftCtrl_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSpftCtrl.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    Private Sub cmbSpftCtrl_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpftCtrl.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub cmbSshNetRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshNetRate.Enter
        On Error Resume Next
        cmbSshNetRate.SelectAll()
        Label5.Text = "SALE SHOW NET RATE:->" & ControlChars.Cr & "1-FOR SHOW THE NET  RATE IN  BATCH SELECTION GRID IN SALE ENTRY."
    End Sub

    Private Sub cmbSshNetRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSshNetRate.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    Private Sub cmbSshNetRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshNetRate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Load offers 1 to 3 here, while cmbSshNetRate is given 0 to 2.
    ''' </summary>
    Private Sub cmbSshPurRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshPurRate.Enter
        On Error Resume Next
        cmbSshPurRate.SelectAll()
        Label5.Text = "SALE SHOW PURCHASE RATE:->" & ControlChars.Cr & "1-FOR SHOW THE PURCHASE  RATE IN  BATCH SELECTION GRID IN SALE ENTRY."
    End Sub

    Private Sub cmbSshPurRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSshPurRate.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    Private Sub cmbSshPurRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshPurRate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Only on Yes are the parameters written and then the two
    ''' GetParameter...DataTable routines called, in that order, with an empty first argument, True
    ''' and 300. Answering No changes nothing.
    ''' </summary>
    Private Sub cmdAcptPara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAcptPara.Click
        Dim I As MsgBoxResult
        On Error Resume Next
        I = MsgBox("Accept  ???" & ControlChars.Cr & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If I = MsgBoxResult.Yes Then
            Call writeParameter()
            Call GetParameterDataTable("", True, 300)
            Call GetParameter2DataTable("", True, 300, False)
        End If
        I = 0
    End Sub

    ''' <summary>
    ''' Escape on either button returns focus to txtDec.
    ''' </summary>
    Private Sub cmdAcptPara_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdAcptPara.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then txtDec.Focus()
    End Sub


    ''' <summary>
    ''' The button turns red on Enter to show focus, and Leave restores the OLE colour &amp;HFF00.
    ''' The Reject button uses the same pair of colours.
    ''' </summary>
    Private Sub cmdAcptPara_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAcptPara.Enter
        On Error Resume Next
        cmdAcptPara.BackColor = Color.Red
    End Sub

    Private Sub cmdAcptPara_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAcptPara.Leave
        On Error Resume Next
        cmdAcptPara.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ''' <summary>
    ''' Controls.Clear runs before Close, so the form's controls are removed before it closes. Exit
    ''' Sub skips the reset below, which therefore only runs when the user answers No.
    ''' </summary>
    Private Sub cmdRejPara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRejPara.Click

        Dim iValue As DialogResult
        On Error Resume Next
        iValue = MessageBox.Show("Are you sure?", "Close ???", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If iValue = System.Windows.Forms.DialogResult.Yes Then
            Me.Controls.Clear()
            Me.Close()
            Exit Sub
        End If
        iValue = System.Windows.Forms.DialogResult.None
    End Sub

    Private Sub cmdRejPara_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdRejPara.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then txtDec.Focus()

    End Sub

    Private Sub cmdRejPara_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRejPara.Enter
        On Error Resume Next
        cmdRejPara.BackColor = Color.Red


    End Sub

    Private Sub cmdRejPara_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRejPara.Leave
        On Error Resume Next
        cmdRejPara.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

    End Sub

    ''' <summary>
    ''' Comb3Disc selects its text on Enter but sets no hint in Label5. Load gives it the codes 0 to
    ''' 3.
    ''' </summary>
    Private Sub Comb3Disc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Comb3Disc.Enter
        On Error Resume Next
        Comb3Disc.SelectAll()

    End Sub

    Private Sub Comb3Disc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Comb3Disc.KeyPress

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' ComboMover works as an in-place editor over the grid. Pressing Enter copies its text into
    ''' the current cell, empties and hides it, and gives focus back to the grid; the row moves down
    ''' by one unless the current row is the last. Example: with Rows = 5 (a header plus four data
    ''' rows), Enter on row 2 writes the cell and moves to row 3, while Enter on row 4 writes the
    ''' cell and stays on row 4.
    ''' </summary>
    Private Sub ComboMover_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboMover.KeyDown
        Dim intRowNum As Integer
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            intRowNum = Rk_FlexGrid1.Row
            If intRowNum < (Rk_FlexGrid1.Rows - 1) Then
                Rk_FlexGrid1.Text = ComboMover.Text
                Rk_FlexGrid1.Row = intRowNum + 1
                ComboMover.Text = ""
                ComboMover.Visible = False
                Rk_FlexGrid1.Focus()
            Else
                Rk_FlexGrid1.Text = ComboMover.Text
                ' Setting Row to its own value keeps the last row current instead of moving past
                ' the end.
                Rk_FlexGrid1.Row = intRowNum
                ComboMover.Text = ""
                ComboMover.Visible = False
                Rk_FlexGrid1.Focus()
            End If
        End If
        intRowNum = 0
    End Sub

    ''' <summary>
    ''' Leaving the editor by any route hides it and then calls RkAutoUpdatedParameter2, whether or
    ''' not Enter was pressed first.
    ''' </summary>
    Private Sub ComboMover_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboMover.Leave
        On Error Resume Next
        ComboMover.Visible = False
        Call RkAutoUpdatedParameter2()
    End Sub

    ''' <summary>
    ''' The typed character is converted to its character code with Asc and passed, together with
    ''' Check1, to RejectValidate. This handler has no On Error Resume Next, so an error raised
    ''' there is not swallowed here.
    ''' </summary>
    Private Sub Sk_FrmPara_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call RejectValidate(KeyAscii, Check1)
    End Sub

    Private Sub Sk_FrmPara_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Each option box gets the fixed list of codes it accepts, and the ranges differ. For
        ' example, cmbDistLock(0) and cmbDistLock(3) start at 1 while slots 1 and 2 start at 0,
        ' and cmbDistLock(3) goes up to 6.
        cmbRndVal.Items.Add("0")
        cmbRndVal.Items.Add("1")
        cmbRndVal.Items.Add("2")
        cmbRndVal.Items.Add("3")
        cmbRndVal.Items.Add("4")

        cmbProdOrder(0).Items.Add("0")
        cmbProdOrder(0).Items.Add("1")
        cmbProdOrder(0).Items.Add("2")

        cmbProdOrder(1).Items.Add("0")
        cmbProdOrder(1).Items.Add("1")
        cmbProdOrder(1).Items.Add("2")

        cmbProdOrder(2).Items.Add("0")
        cmbProdOrder(2).Items.Add("1")
        cmbProdOrder(2).Items.Add("2")

        cmbProdOrder(3).Items.Add("0")
        cmbProdOrder(3).Items.Add("1")
        cmbProdOrder(3).Items.Add("2")
        cmbProdOrder(3).Items.Add("3")


        cmbProdOrder(4).Items.Add("0")
        cmbProdOrder(4).Items.Add("1")
        cmbProdOrder(4).Items.Add("2")

        cmbProdOrder(5).Items.Add("0")
        cmbProdOrder(5).Items.Add("1")
        cmbProdOrder(5).Items.Add("2")

        cmbProdOrder(6).Items.Add("0")
        cmbProdOrder(6).Items.Add("1")
        cmbProdOrder(6).Items.Add("2")
        cmbProdOrder(6).Items.Add("3")

        cmbDistStock.Items.Add("0")
        cmbDistStock.Items.Add("1")
        cmbDistStock.Items.Add("2")

        cmbDistLock(0).Items.Add("1")
        cmbDistLock(0).Items.Add("2")
        cmbDistLock(0).Items.Add("3")
        cmbDistLock(0).Items.Add("4")

        cmbDistLock(1).Items.Add("0")
        cmbDistLock(1).Items.Add("1")
        cmbDistLock(1).Items.Add("2")
        cmbDistLock(1).Items.Add("3")

        cmbDistLock(2).Items.Add("0")
        cmbDistLock(2).Items.Add("1")
        cmbDistLock(2).Items.Add("2")
        cmbDistLock(2).Items.Add("3")

        cmbDistLock(3).Items.Add("1")
        cmbDistLock(3).Items.Add("2")
        cmbDistLock(3).Items.Add("3")
        cmbDistLock(3).Items.Add("4")
        cmbDistLock(3).Items.Add("5")
        cmbDistLock(3).Items.Add("6")


        cmbSshNetRate.Items.Add("0")
        cmbSshNetRate.Items.Add("1")
        cmbSshNetRate.Items.Add("2")

        cmbSpftCtrl.Items.Add("1")
        cmbSpftCtrl.Items.Add("2")
        cmbSpftCtrl.Items.Add("3")
        cmbAutoSchemeSale.Items.Add("1")
        cmbAutoSchemeSale.Items.Add("2")
        cmbAutoSchemeSale.Items.Add("3")

        cmbSshPurRate.Items.Add("1")
        cmbSshPurRate.Items.Add("2")
        cmbSshPurRate.Items.Add("3")

        cmbDefPdestn.Items.Add("1")
        cmbDefPdestn.Items.Add("2")
        cmbDefPdestn.Items.Add("3")
        cmbDefPdestn.Items.Add("4")
        cmbDefPdestn.Items.Add("5")
        cmbDefPdestn.Items.Add("6")

        cmbDefPmode.Items.Add("1")
        cmbDefPmode.Items.Add("2")

        ' CmbCurrencyBox holds text labels instead of codes. They are added in the order Don't
        ' Show, Show (Not Mandatory), Show (Mandatory), which puts them at positions 0, 1 and 2.
        CmbCurrencyBox.Items.Add("Don't Show")
        CmbCurrencyBox.Items.Add("Show (Not Mandatory)")
        CmbCurrencyBox.Items.Add("Show (Mandatory)")

        Comb3Disc.Items.Add("0")
        Comb3Disc.Items.Add("1")
        Comb3Disc.Items.Add("2")
        Comb3Disc.Items.Add("3")

        ' The order matters. Rk_ResizeParaGrid clears the grid to its header row, ReadParameter2
        ' appends the stored rows, and RkAddNewRecord then adds defaults only for names not
        ' already in the grid; it must run after the load or the stored names could not be
        ' matched. Sk_ModPara.readParameter runs last, and the first tab is then shown.
        Call Rk_ResizeParaGrid()
        Call ReadParameter2()
        Call RkAddNewRecord()
        Call Sk_ModPara.readParameter()
        SSTab1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Supplies default parameter rows. s1 holds entries of the form Name,Value,,, and is split on
    ''' " : ". Each piece is split on commas into a name, a default value and three empty parts, and
    ''' it is appended as a new grid row only when no data row already has the same name, ignoring
    ''' case. Example: the entry MFG,0,,, is skipped if the grid already holds mfg; otherwise a row
    ''' with MFG and 0 is added, and CHECKCREDITQTY gets -1.
    ''' </summary>
    Public Sub RkAddNewRecord()
        On Error Resume Next
        Dim s1 As String = String.Empty
        s1 = "NoFreeIfSchemeDelete,0,,,:ProductColumnSize,10,,,:dlnochecking,0,,,:ShowRealTimeStock,0,,,:salemrpstop,0,,,:stoponrate,0,,,:toutmrpstop,0,,,:tstoponrate,0,,,:packmrpstop,0,,,:QtyDetailOnF2,1,,,:toutstopondate,0,,,:VatReportState,1,,,:NETRATE,0,,,:PURCHASERATE,0,,,:SCHEME,0,,,:EXPTOPRINT,0,,,:MFG,0,,,:OpeningSchemeCheck,1,,,:CHECKAPPCHAR,0,,,:STOPONSALEAMOUNT,0,,,:STOPONDISCOUNT,0,,,:USEMONTHLYGROSS,0,,,:ORDTOSALEFREESEP,0,,,:CHECKMAXINVOFPARTY,0,,,:CHECKBATCHPURDATE,0,,,:CHECKSALEFREEQTY,0,,,:USEPOLDARI,0,,,:SALEFROMSHOP,0,,,:HIDEINVTIME,0,,,:PRINTERSETTING,0,,,:SALEORDERFVNAME,0,,,:BILLWISECOLAMTZERO,0,,,:SHOWPRODUCTDETAIL,0,,,:ALLOWSPLCHARINSERIES,0,,,:SALEAUTOUPDATERATE,0,,,:STOPONRSDISINTOUT,0,,,:SHOWALLORDERINSALE,0,,,:BatchToPrintMDisc,0,,,:LessExciseForDis,0,,,:USETAXBREAK,0,,,:SaleShowPartyMessage,0,,,:ToutShowPartyMessage,0,,,:PurShowPartyMessage,0,,,:TinShowPartyMessage,0,,,:CreditShowPartyMessage,0,,,:DebitShowPartyMessage,0,,,:PackShowPartyMessage,0,,,:AUTOVERIFYSTOCK,0,,,:USEMULTIWINDOW,0,,,:UPDATEPACKCONVERSION,0,,,:ProductPnoStyle,0,,,:Showsupplieroption,0,,,:RAISEJOURNALINSALE,0,,,:RAISEJOURNALINTOUT,0,,,:BASERATEONTAXCHANGE,0,,,:STOCKUPDATEPREVYEAR,0,,,:BATCHWISETAXPLAN,0,,,:GROUPWISEGROSS,0,,,:CLEARDUESINBILLCOL,0,,,:AUTOSHOWPRDDETAILSONRATE,0,,,:SHOWSALEOTHERINFO,0,,,:ASKFOREMPTYHSN,0,,,:USESIMPLEDISCOUNT,0,,,:Quotationwithoutbatch,0,,,:CHECKCREDITQTY,-1,,,:DefaultBatchSize,0,,,:PartyNameLength,0,,,:defaultprintset,0,,,:MARGINEONSALEVALUE,0,,,:SALEMRPLOCK,0,,,:TOUTMRPLOCK,0,,,:PACKMRPLOCK,0,,,:NOSTOPCURTINTOUTTAXPROD,0,,,:DEFAULTCASHCREDITPUR,1,,,:DEFAULTCASHCREDITTIN,1,,,:SHOWMFGDATEPUR,0,,,:USESERIESINOPENING,0,,,:USEMAIL,0,,,:USEIEMAIL,0,,,:ALLOWAPP,0,,,:SHOWPARTYDETAIL,0,,,:BLOCKINVOICEIFNOVATFOUND,0,,,:ProductWtCaption,0,,,: SHOWCREDITPROD,0,,,:LASTINVGROSS,0,,,:CPANELCHART,0,,,:SHOWPENDINGORDER,0,,,:MONTHWISEQTY,0,,,:FINALSTOCKDELETE,0,,,:NOTSTOPONINVDATE,0,,,:COMPANYORDERBATCH,0,,,:COMPANYORDERFORMSTYLE,0,,,:SAVERECIPTWITHOUTADJ,0,,,:SHOWORDSHIFT,0,,,:TAXPLANSTYLE,0,,,:PRODUCTWTFORMAT,0,,,:PRODUCTCSFORMAT,0,,,:UpdateExistBatch,0,,,:USEBALANCEQTY,0,,,:CSWISERPLINOUT,0,,,:ShowQuotationSeries,0,,,:DeleteAllStockEntry,0,,,:ALLOWDUPBREAKEPROD,0,,,:BATCHANDQTYLOCK,0,,,:SHOWSTOCKFLDFORECOM,0,,,:LockInvNoPur,0,,,:AUTOOLDCOLLECTION,0,,,:PURDISFORMAT,0,,,:TINDISFORMAT,0,,,:Disstock,0,,,:LessQtyOnBkgExp,0,,,:ALLOWADMINAPP,0,,,:LOOSEPRODUCT,0,,,:SALEFORMSTYLE,0,,,:NOMISSINGINVONCLIENT,0,,,:SHOWCOMPANYWISEPRODUCT,0,,,:QUOTSOMEOPTIONHIDE,0,,,:SALEORDERBATCH,0,,,:COMPAREMRPNETRATE,0,,,:OPRPARTY,0,,,:OPENORDERIFSTOCKNILL,0,,,:SHOWPENDINGQUOTATION,0,,,:SHOWPACKINSALECTRLE,0,,,:MENUALENTSALEORDNO,0,,,:CREATEPRODIFNOTEXIST,0,,,:SHOWADJBILLSALESWISE,0,,,:RESTRICTMONEYWITHOUTADJ,0,,,:USETIMEMRT,0,,,:SENDMAILSTYLE,0,,,:SHOWADJ,0,,,:MANUALORDERSTYLE,0,,,:COMPOSITIONTAXRATE,0,,,:SHOWPREVADJJOURNAL,0,,,:DIRECTORINDIRECTLBCHARGE,0,,,"
        Dim SS() As String = Split(s1, " : ")
        Dim I As Integer
        Dim SplitStr() As String
        Dim J As Integer
        Dim GotIt As Boolean
        For I = LBound(SS) To UBound(SS)
            SplitStr = Split(SS(I), ",")
            GotIt = False
            ' The scan starts at row 1 because row 0 is the header set by Rk_ResizeParaGrid.
            For J = 1 To Rk_FlexGrid1.Rows - 1
                If SplitStr(0).ToUpper = Rk_FlexGrid1.TextMatrix(J, 0).ToUpper Then
                    GotIt = True : Exit For
                End If
            Next J
            If GotIt = False Then
                ' Adds one row and then fills it through index Rows - 1, which is the row just
                ' created.
                Rk_FlexGrid1.Rows = Rk_FlexGrid1.Rows + 1
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 0) = SplitStr(0)
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 1) = SplitStr(1)
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 2) = SplitStr(2)
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 3) = SplitStr(3)
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 4) = SplitStr(4)
            End If
        Next
        ' Resetting the locals is cleanup only.
        s1 = Nothing
        SS = Nothing
        I = 0
        SplitStr = Nothing
        J = 0
        GotIt = False
    End Sub
    ''' <summary>
    ''' Resets the grid to four columns with a single header row whose titles follow the parameter2
    ''' fields. Rows is set to 2 before FixedRows = 1 and then reduced to 1, which leaves only the
    ''' header for ReadParameter2 to append to. Column 1 gets alignment 7, while columns 0, 2 and 3
    ''' get alignment 1.
    ''' </summary>
    Public Sub Rk_ResizeParaGrid()
        On Error Resume Next
        Rk_FlexGrid1.Clear()
        Rk_FlexGrid1.Rows = 2
        Rk_FlexGrid1.Cols = 4
        Rk_FlexGrid1.FixedRows = 1
        Rk_FlexGrid1.FixedCols = 0
        Rk_FlexGrid1.ColWidth(0) = 3100
        Rk_FlexGrid1.ColWidth(1) = 2200
        Rk_FlexGrid1.ColWidth(2) = 2200
        Rk_FlexGrid1.ColWidth(3) = 2200

        Rk_FlexGrid1.TextMatrix(0, 0) = "FieldName1"
        Rk_FlexGrid1.TextMatrix(0, 1) = "FieldValue1"
        Rk_FlexGrid1.TextMatrix(0, 2) = "FieldValue2"
        Rk_FlexGrid1.TextMatrix(0, 3) = "FieldUseName"

        Rk_FlexGrid1.ColAlignment(0) = 1
        Rk_FlexGrid1.ColAlignment(1) = 7
        Rk_FlexGrid1.ColAlignment(2) = 1
        Rk_FlexGrid1.ColAlignment(3) = 1

        Rk_FlexGrid1.FixedRows = 1
        Rk_FlexGrid1.Rows = Rk_FlexGrid1.Rows - 1
        Dim ii As Integer
        ' Paints each header cell with the grid's fixed-row colours, one column at a time, by
        ' moving Row and Col onto it. This leaves the current cell at row 0 in the last column.
        For ii = 0 To Rk_FlexGrid1.Cols - 1
            Rk_FlexGrid1.Row = 0
            Rk_FlexGrid1.Col = ii
            Rk_FlexGrid1.CellBackColor = Rk_FlexGrid1.BackColorFixed
            Rk_FlexGrid1.CellForeColor = Rk_FlexGrid1.ForeColorFixed
        Next
        ii = 0
    End Sub


    ''' <summary>
    ''' Loads each stored parameter2 row, except four setting names, into the grid, adding one row
    ''' per record after the existing rows. FieldName1 goes to column 0, FieldValue1 to column 1,
    ''' FiledValue2 to column 2 and FiledUsedName to column 3. A null name, FiledValue2 or
    ''' FiledUsedName becomes an empty string. The static cursor gives a usable RecordCount for the
    ''' check below.
    ''' </summary>
    Public Sub ReadParameter2()
        Dim Row As Integer
        On Error Resume Next
        Dim TmpRs_Para As New ADODB.Recordset
        Dim Recs As Integer = 0
        Dim SqlStr As String = String.Empty
        ' The NOT IN list keeps the party column and the three batch list setting rows out of the
        ' grid, and Distinct collapses identical rows.
        SqlStr = "Select Distinct FieldName1,FieldValue1,FiledValue2,FiledUsedName from parameter2 WHERE fieldname1 not in('PartyColumnSetting','BatchListSettingSale','BatchListSettingTout','BatchListSettingPack')"
        TmpRs_Para.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Recs = TmpRs_Para.RecordCount
        Dim FF As String = String.Empty
        If Recs > 0 Then
            FF = ""
            Do While Not TmpRs_Para.EOF
                ' Row takes the old Rows count, which is the index of the row about to be added.
                ' For example, with only the header present Rows = 1, so the first record goes
                ' into row 1.
                Row = Rk_FlexGrid1.Rows
                Rk_FlexGrid1.Rows = Row + 1

                If IsDBNull(TmpRs_Para.Fields("FieldName1").Value) Then
                    Rk_FlexGrid1.TextMatrix(Row, 0) = "" ' to show even field name is null
                Else
                    Rk_FlexGrid1.TextMatrix(Row, 0) = TmpRs_Para.Fields("FieldName1").Value
                End If
                Rk_FlexGrid1.TextMatrix(Row, 1) = TmpRs_Para.Fields("FieldValue1").Value

                If IsDBNull(TmpRs_Para.Fields("FiledValue2").Value) Then
                    Rk_FlexGrid1.TextMatrix(Row, 2) = "" ' to show even field name is null
                Else
                    Rk_FlexGrid1.TextMatrix(Row, 2) = TmpRs_Para.Fields("FiledValue2").Value
                End If


                If IsDBNull(TmpRs_Para.Fields("FiledUsedName").Value) Then
                    Rk_FlexGrid1.TextMatrix(Row, 3) = ""
                Else
                    Rk_FlexGrid1.TextMatrix(Row, 3) = TmpRs_Para.Fields("FiledUsedName").Value
                End If
                TmpRs_Para.MoveNext()
            Loop
        End If
        ' FixedRows is reapplied only when at least one data row exists below the header.
        If Rk_FlexGrid1.Rows > 1 Then Rk_FlexGrid1.FixedRows = 1
        ' The recordset is closed once every record has been read. On an empty result the loop is
        ' skipped and the grid keeps just its header.
        If Not TmpRs_Para Is Nothing Then TmpRs_Para.Close()
        Row = 0
        TmpRs_Para = Nothing
        Recs = 0
        SqlStr = Nothing
        FF = Nothing
    End Sub
    ''' <summary>
    ''' Only calls Rk_ComboAddItem. No return value is assigned, so the function returns Nothing.
    ''' </summary>
    Public Function Rk_SetTextboxLocatin()
        On Error Resume Next
        Call Rk_ComboAddItem()
    End Function

End Class
