' Builds and edits a parameter list shown in Rk_FlexGrid1, one row per parameter with its name,
' values and usage name. On load the grid is reset to a header row, filled from the parameter2
' table, and then given default rows for any names it still lacks. Values are edited in place by
' ComboMover, which Rk_SetComboBoxLocation places over a cell in column 1. Pressing Enter, leaving
' the combo, or clicking Accept writes the combo text back into the grid cell. Accept then saves
' through SK_ModParaNew.writeParameterNew and reloads the parameter tables, while Reject closes
' the form after confirmation. Most handlers use On Error Resume Next, so a failing statement is
' skipped and execution carries on silently.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Sk_FrmParaNew
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Accept asks for confirmation first and does nothing on No; on Yes it commits any open
	''' editor, syncs one combo box, saves, then reloads both parameter tables.
	''' </summary>
	Private Sub cmdAcptPara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAcptPara.Click
        ' Errors are not raised from here: a failing assignment or a failing save call is skipped
        ' and the next statement runs.
        On Error Resume Next
        Dim intvar As MsgBoxResult = MsgBox("Accept  ???" & vbCr & "Are you Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If intvar = MsgBoxResult.Yes Then
            ' An editor still visible means its text has not yet been written to the grid; the Row
            ' > 0 check keeps the header row from being overwritten.
            If ComboMover.Visible Then
                If Rk_FlexGrid1.Row > 0 Then
                    Rk_FlexGrid1.Text = ComboMover.Text
                End If
            End If
            If txtMover.Visible Then
                If Rk_FlexGrid1.Row > 0 Then
                    Rk_FlexGrid1.Text = txtMover.Text
                End If
            End If

            ' Only when the thirteenth tab is showing, the QtyDetailOnF2 grid row is copied into
            ' CmbQtyDetailOnF2; the name match ignores case and surrounding spaces, and only the
            ' first matching row is used.
            If SSTab1.SelectedIndex = 12 Then
                For RkI As Integer = 1 To Rk_FlexGrid1.Rows - 1
                    If Rk_FlexGrid1.TextMatrix(RkI, 0).Trim().ToUpper() = "QTYDETAILONF2" Then
                        ' Val parses a leading number, so a cell holding "2" or " 2 " selects
                        ' index 2.
                        If Val(Rk_FlexGrid1.TextMatrix(RkI, 1)) = 1 Then
                            CmbQtyDetailOnF2.SelectedIndex = 1
                        ElseIf Val(Rk_FlexGrid1.TextMatrix(RkI, 1)) = 2 Then
                            CmbQtyDetailOnF2.SelectedIndex = 2
                        ElseIf Val(Rk_FlexGrid1.TextMatrix(RkI, 1)) = 3 Then
                            CmbQtyDetailOnF2.SelectedIndex = 3
                        ElseIf Rk_FlexGrid1.TextMatrix(RkI, 1).Trim() = "0" Then
                            CmbQtyDetailOnF2.SelectedIndex = 0
                        End If
                        Exit For
                    End If
                Next RkI
            End If

            ' The save must run before the two reloads so that they read back the values just
            ' written.
            SK_ModParaNew.writeParameterNew()
            GetParameterDataTable("", True, 100)
            GetParameter2DataTable("", True, 500, False)
        End If
        intvar = Nothing
    End Sub

    ''' <summary>
    ''' Escape on the button sends focus back to txtDec instead of activating the button.
    ''' </summary>
    Private Sub cmdAcptPara_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdAcptPara.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            txtDec.Focus()
        End If
    End Sub

    Private Sub cmdAcptPara_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAcptPara.Enter
        On Error Resume Next
        ' The button turns red while it has focus; Leave restores the colour given by the OLE
        ' value &HFF00.
        cmdAcptPara.BackColor = Color.Red
    End Sub

    Private Sub cmdAcptPara_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAcptPara.Leave
        On Error Resume Next
        cmdAcptPara.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    Private Sub cmdRejPara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRejPara.Click
        On Error Resume Next
        Dim result As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.None
        ' Answering No leaves the form open and unchanged.
        result = MessageBox.Show("Are you sure?", "Close ???", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If (result = System.Windows.Forms.DialogResult.Yes) Then
            ' The form's controls are removed before Close is called, and grid edits not yet
            ' accepted are not saved.
            Me.Controls.Clear()
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub cmdRejPara_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdRejPara.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            txtDec.Focus()
        End If
    End Sub

    Private Sub cmdRejPara_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRejPara.Enter
        ' The Reject button uses the same red-on-focus scheme as Accept.
        On Error Resume Next
        cmdRejPara.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub cmdRejPara_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRejPara.Leave
        On Error Resume Next
        cmdRejPara.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    Private Sub cmdRejPara_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdRejPara.MouseMove
    End Sub

    Private Sub Comb3Disc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Comb3Disc.Enter
        On Error Resume Next
        ' Selecting all on entry lets the next keystroke replace the whole value.
        Comb3Disc.SelectAll()
    End Sub

    Private Sub Comb3Disc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Comb3Disc.KeyPress
        On Error Resume Next
        ' Key filtering for this combo is done entirely by the shared KeyF routine.
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ComboMover_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboMover.KeyDown
        On Error Resume Next
        Dim RwR As Integer
        ' Enter writes the combo text into the current cell, hides and clears the combo, and
        ' returns focus to the grid.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            RwR = Rk_FlexGrid1.Row
            ' With 10 rows the last data row is 9: from row 5 the cursor moves to row 6, while
            ' from row 9 it stays on row 9. The text is written before Row changes, so it lands in
            ' the edited cell.
            If RwR < (Rk_FlexGrid1.Rows - 1) Then
                Rk_FlexGrid1.Text = ComboMover.Text
                Rk_FlexGrid1.Row = RwR + 1
                ComboMover.Text = ""
                ComboMover.Visible = False
                Rk_FlexGrid1.Focus()
            Else
                Rk_FlexGrid1.Text = ComboMover.Text
                Rk_FlexGrid1.Row = RwR
                ComboMover.Text = ""
                ComboMover.Visible = False
                Rk_FlexGrid1.Focus()
            End If
        End If
        RwR = 0
    End Sub

    Private Sub ComboMover_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboMover.Leave
        On Error Resume Next
        ' A combo that is still visible holds text not yet written back, so it is committed to the
        ' current data row first.
        If ComboMover.Visible Then
            If Rk_FlexGrid1.Row > 0 Then
                Rk_FlexGrid1.Text = ComboMover.Text
            End If
        End If
        ComboMover.Visible = False

        ' This update and reload run on every Leave, even when the combo was already hidden.
        SK_ModParaNew.RkAutoUpdatedParameter2New()
        GetParameter2DataTable("", True, 500, False)
    End Sub

    Private Sub Sk_FrmPara_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The typed character is converted to its character code and passed with Check1 to
        ' RejectValidate; this handler has no error trap, so its errors are raised.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        RejectValidate(KeyAscii, Check1)
    End Sub

	Private Sub Sk_FrmPara_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' Each control-array element is filled only when the array is long enough to have that
        ' index, avoiding an out-of-range access.
        If cmbProdOrder.Count() > 3 Then
            cmbProdOrder(3).Items.Add("0")
            cmbProdOrder(3).Items.Add("1")
            cmbProdOrder(3).Items.Add("2")
            cmbProdOrder(3).Items.Add("3")
        End If

        If cmbProdOrder.Count() > 4 Then
            cmbProdOrder(4).Items.Add("0")
            cmbProdOrder(4).Items.Add("1")
            cmbProdOrder(4).Items.Add("2")
        End If

        If cmbProdOrder.Count() > 6 Then
            cmbProdOrder(6).Items.Add("0")
            cmbProdOrder(6).Items.Add("1")
            cmbProdOrder(6).Items.Add("2")
            cmbProdOrder(6).Items.Add("3")
        End If


        If cmbDistLock.Count() > 1 Then
            cmbDistLock(1).Items.Add("0")
            cmbDistLock(1).Items.Add("1")
            cmbDistLock(1).Items.Add("2")
            cmbDistLock(1).Items.Add("3")
        End If
        If cmbDistLock.Count() > 2 Then
            cmbDistLock(2).Items.Add("0")
            cmbDistLock(2).Items.Add("1")
            cmbDistLock(2).Items.Add("2")
            cmbDistLock(2).Items.Add("3")
        End If

        ' These option lists are fixed; CmbCurrencyBox lists text choices, and their position is
        ' their index.
        cmbSshNetRate.Items.Add("0")
        cmbSshNetRate.Items.Add("1")
        cmbSshNetRate.Items.Add("2")

        cmbSshPurRate.Items.Add("1")
        cmbSshPurRate.Items.Add("2")
        cmbSshPurRate.Items.Add("3")
        CmbCurrencyBox.Items.Add("Don't Show")
        CmbCurrencyBox.Items.Add("Show (Not Mandatory)")
        CmbCurrencyBox.Items.Add("Show (Mandatory)")
        Comb3Disc.Items.Add("0")
        Comb3Disc.Items.Add("1")
        Comb3Disc.Items.Add("2")
        Comb3Disc.Items.Add("3")

        ' The order matters: the grid is reset to a header, filled from parameter2, and only then
        ' given defaults, because RkAddNewRecord skips names already present and would otherwise
        ' duplicate stored rows.
        Rk_ResizeParaGrid()
        ReadParameter2()
        SK_ModParaNew.ReadParameter2_Net()
        RkAddNewRecord()
        SK_ModParaNew.readParameterNew()
        SSTab1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Appends default parameter rows for names the grid does not yet contain, leaving existing
    ''' rows and their values untouched.
    ''' </summary>
    Sub RkAddNewRecord()

        On Error Resume Next

        ' Each default is written as name, value, then empty fields, with entries joined by
        ' colons.
        Dim st As String = "NoFreeIfSchemeDelete,0,,,:ProductColumnSize,10,,,:dlnochecking,0,,,:ShowRealTimeStock,0,,,:salemrpstop,0,,,:stoponrate,0,,,:toutmrpstop,0,,,:tstoponrate,0,,,:packmrpstop,0,,,:QtyDetailOnF2,1,,,:toutstopondate,0,,,:VatReportState,1,,,:NETRATE,0,,,:PURCHASERATE,0,,,:SCHEME,0,,,:EXPTOPRINT,0,,,:MFG,0,,,:OpeningSchemeCheck,1,,,:CHECKAPPCHAR,0,,,:STOPONSALEAMOUNT,0,,,:STOPONDISCOUNT,0,,,:USEMONTHLYGROSS,0,,,:ORDTOSALEFREESEP,0,,,:CHECKMAXINVOFPARTY,0,,,:CHECKBATCHPURDATE,0,,,:CHECKSALEFREEQTY,0,,,:USEPOLDARI,0,,,:SALEFROMSHOP,0,,,:HIDEINVTIME,0,,,:PRINTERSETTING,0,,,:SALEORDERFVNAME,0,,,:BILLWISECOLAMTZERO,0,,,:SHOWPRODUCTDETAIL,0,,,:ALLOWSPLCHARINSERIES,0,,,:SALEAUTOUPDATERATE,0,,,:STOPONRSDISINTOUT,0,,,:SHOWALLORDERINSALE,0,,,:BatchToPrintMDisc,0,,,:LessExciseForDis,0,,,:USETAXBREAK,0,,,:SaleShowPartyMessage,0,,,:ToutShowPartyMessage,0,,,:PurShowPartyMessage,0,,,:TinShowPartyMessage,0,,,:CreditShowPartyMessage,0,,,:DebitShowPartyMessage,0,,,:PackShowPartyMessage,0,,,:AUTOVERIFYSTOCK,0,,,:USEMULTIWINDOW,0,,,:UPDATEPACKCONVERSION,0,,,:ProductPnoStyle,0,,,:Showsupplieroption,0,,,:RAISEJOURNALINSALE,0,,,:RAISEJOURNALINTOUT,0,,,:BASERATEONTAXCHANGE,0,,,:STOCKUPDATEPREVYEAR,0,,,:BATCHWISETAXPLAN,0,,,:GROUPWISEGROSS,0,,,:CLEARDUESINBILLCOL,0,,,:AUTOSHOWPRDDETAILSONRATE,0,,,:SHOWSALEOTHERINFO,0,,,:ASKFOREMPTYHSN,0,,,:USESIMPLEDISCOUNT,0,,,:Quotationwithoutbatch,0,,,:CHECKCREDITQTY,-1,,,:DefaultBatchSize,0,,,:PartyNameLength,0,,,:defaultprintset,0,,,:MARGINEONSALEVALUE,0,,,:SALEMRPLOCK,0,,,:TOUTMRPLOCK,0,,,:PACKMRPLOCK,0,,,:NOSTOPCURTINTOUTTAXPROD,0,,,:DEFAULTCASHCREDITPUR,1,,,:DEFAULTCASHCREDITTIN,1,,,:SHOWMFGDATEPUR,0,,,:USESERIESINOPENING,0,,,:USEMAIL,0,,,:USEIEMAIL,0,,,:ALLOWAPP,0,,,:SHOWPARTYDETAIL,0,,,:BLOCKINVOICEIFNOVATFOUND,0,,,:ProductWtCaption,0,,,: SHOWCREDITPROD,0,,,:LASTINVGROSS,0,,,:CPANELCHART,0,,,:SHOWPENDINGORDER,0,,,:MONTHWISEQTY,0,,,:FINALSTOCKDELETE,0,,,:NOTSTOPONINVDATE,0,,,:COMPANYORDERBATCH,0,,,:COMPANYORDERFORMSTYLE,0,,,:SAVERECIPTWITHOUTADJ,0,,,:SHOWORDSHIFT,0,,,:TAXPLANSTYLE,0,,,:PRODUCTWTFORMAT,0,,,:PRODUCTCSFORMAT,0,,,:UpdateExistBatch,0,,,:USEBALANCEQTY,0,,,:CSWISERPLINOUT,0,,,:ShowQuotationSeries,0,,,:DeleteAllStockEntry,0,,,:ALLOWDUPBREAKEPROD,0,,,:BATCHANDQTYLOCK,0,,,:SHOWSTOCKFLDFORECOM,0,,,:LockInvNoPur,0,,,:AUTOOLDCOLLECTION,0,,,:PURDISFORMAT,0,,,:TINDISFORMAT,0,,,:Disstock,0,,,:LessQtyOnBkgExp,0,,,:ALLOWADMINAPP,0,,,:LOOSEPRODUCT,0,,,:SALEFORMSTYLE,0,,,:NOMISSINGINVONCLIENT,0,,,:SHOWCOMPANYWISEPRODUCT,0,,,:QUOTSOMEOPTIONHIDE,0,,,:SALEORDERBATCH,0,,,:COMPAREMRPNETRATE,0,,,:OPRPARTY,0,,,:OPENORDERIFSTOCKNILL,0,,,:SHOWPENDINGQUOTATION,0,,,:SHOWPACKINSALECTRLE,0,,,:MENUALENTSALEORDNO,0,,,:CREATEPRODIFNOTEXIST,0,,,:SHOWADJBILLSALESWISE,0,,,:RESTRICTMONEYWITHOUTADJ,0,,,:USETIMEMRT,0,,,:SENDMAILSTYLE,0,,,:SHOWADJ,0,,,:MANUALORDERSTYLE,0,,,:COMPOSITIONTAXRATE,0,,,:SHOWPREVADJJOURNAL,0,,,:DIRECTORINDIRECTLBCHARGE,0,,,:CASHBILLINGDISABLEINSALETOUT,0,,,"

        Dim temp() As String
        Dim m As Integer
        Dim temp1() As String
        Dim rk1 As Integer
        Dim exist As Boolean
        ' The text is cut on the three-character separator " : ", and each piece is then split on
        ' commas.
        temp = Split(st, " : ")
        For m = LBound(temp) To UBound(temp)
            temp1 = Split(temp(m), ",")
            exist = False
            For rk1 = 1 To Rk_FlexGrid1.Rows - 1
                ' Names are compared case-insensitively against every data row, so a stored
                ' "qtydetailonf2" counts as present for "QtyDetailOnF2" and no row is added.
                If temp1(0).ToUpper = Rk_FlexGrid1.TextMatrix(rk1, 0).ToUpper Then exist = True : Exit For
            Next

            If exist = False Then
                ' A missing name grows the grid by one row, and the piece's comma fields are
                ' copied into its cells.
                Rk_FlexGrid1.Rows = Rk_FlexGrid1.Rows + 1
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 0) = (temp1(0))
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 1) = (temp1(1))
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 2) = (temp1(2))
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 3) = (temp1(3))
                Rk_FlexGrid1.TextMatrix(Rk_FlexGrid1.Rows - 1, 4) = (temp1(4))
            End If
        Next m
        st = Nothing
        temp = Nothing
        m = Nothing
        temp1 = Nothing
        rk1 = Nothing
        exist = Nothing
    End Sub

    ''' <summary>
    ''' Resets the grid to an empty four-column layout whose only row is the header.
    ''' </summary>
    Sub Rk_ResizeParaGrid()
        On Error Resume Next
        ' Widths are in the grid's twip units; Rk_SetComboBoxLocation converts the same units to
        ' pixels.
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
        ' Column 1, the value column, gets a different alignment code from the other columns.
        Rk_FlexGrid1.ColAlignment(0) = 1
        Rk_FlexGrid1.ColAlignment(1) = 7
        Rk_FlexGrid1.ColAlignment(2) = 1
        Rk_FlexGrid1.ColAlignment(3) = 1
        Rk_FlexGrid1.FixedRows = 1
        ' This leaves Rows at 1, so the next appended data row has index 1.
        Rk_FlexGrid1.Rows = Rk_FlexGrid1.Rows - 1
        Dim rk As Integer
        ' The header cells are painted with the fixed colours by moving the current cell across
        ' row 0, which leaves the selection on the header's last column.
        For rk = 0 To Rk_FlexGrid1.Cols - 1
            Rk_FlexGrid1.Row = 0
            Rk_FlexGrid1.Col = rk
            Rk_FlexGrid1.CellBackColor = Rk_FlexGrid1.BackColorFixed
            Rk_FlexGrid1.CellForeColor = Rk_FlexGrid1.ForeColorFixed
        Next
        rk = Nothing
    End Sub
    ''' <summary>
    ''' Appends one grid row per distinct parameter2 record to whatever rows the grid already has.
    ''' </summary>
    Sub ReadParameter2()

        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim RecordCount As Integer = 0
        Dim sql As String = String.Empty
        ' Four setting names are left out of the grid; FiledValue2 and FiledUsedName are spelled
        ' as the table's columns are named.
        sql = "Select Distinct FieldName1,FieldValue1,FiledValue2,FiledUsedName from parameter2 WHERE fieldname1 not in('PartyColumnSetting','BatchListSettingSale','BatchListSettingTout','BatchListSettingPack')"
        ' A static cursor gives a usable RecordCount, which decides whether any rows are read at
        ' all.
        Rs.Open(sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        RecordCount = Rs.RecordCount
        Dim FldValue As String = String.Empty
        Dim rk As Integer
        If RecordCount > 0 Then
            FldValue = ""
            While Rs.EOF = False
                ' The current row count is the index of the row about to be added; for example,
                ' with only a header the first record goes to row 1.
                rk = Rk_FlexGrid1.Rows
                Rk_FlexGrid1.Rows = rk + 1
                If IsDBNull(Rs.Fields("FieldName1").Value) Then
                    Rk_FlexGrid1.TextMatrix(rk, 0) = ""
                Else
                    Rk_FlexGrid1.TextMatrix(rk, 0) = Rs.Fields("FieldName1").Value
                End If
                Rk_FlexGrid1.TextMatrix(rk, 1) = Rs.Fields("FieldValue1").Value
                ' Null database values become empty strings for these columns.
                If IsDBNull(Rs.Fields("FiledValue2").Value) Then
                    Rk_FlexGrid1.TextMatrix(rk, 2) = ""
                Else
                    Rk_FlexGrid1.TextMatrix(rk, 2) = Rs.Fields("FiledValue2").Value
                End If
                If IsDBNull(Rs.Fields("FiledUsedName").Value) Then
                    Rk_FlexGrid1.TextMatrix(rk, 3) = ""
                Else
                    Rk_FlexGrid1.TextMatrix(rk, 3) = Rs.Fields("FiledUsedName").Value
                End If
                Rs.MoveNext()
            End While
        End If
        ' The header stays fixed only while at least one data row exists.
        If Rk_FlexGrid1.Rows > 1 Then Rk_FlexGrid1.FixedRows = 1
        If Rs Is Nothing = False Then Rs.Close()
        rk = Nothing : Rs = Nothing : RecordCount = Nothing : sql = Nothing : FldValue = Nothing
    End Sub
    ''' <summary>
    ''' Does nothing except call Rk_ComboAddItem; no return value is assigned.
    ''' </summary>
    Function Rk_SetTextboxLocatin()
        On Error Resume Next
        Rk_ComboAddItem()
    End Function
    ''' <summary>
    ''' Opens ComboMover over the current value cell, with ValueToAdd supplying its comma-separated
    ''' choices.
    ''' </summary>
    Function Rk_SetComboBoxLocation(ByRef ValueToAdd As String)

        On Error Resume Next
        ' Only data rows in column 1 are editable this way; with no data rows, or with any other
        ' column selected, nothing happens.
        If Rk_FlexGrid1.Rows <= 1 Then Exit Function
        If Rk_FlexGrid1.Col <> 1 Then Exit Function
        Dim Rk_r As Integer
        Dim Rk_c As Integer
        Dim SelRow As Integer
        Dim SelCol As Integer
        Rk_r = Rk_FlexGrid1.Row
        Rk_c = Rk_FlexGrid1.Col

        SelRow = Rk_r
        SelCol = Rk_c
        Rk_FlexGrid1.Row = SelRow
        Rk_FlexGrid1.Col = SelCol
        ComboMover.Text = Rk_FlexGrid1.TextMatrix(SelRow, SelCol)
        ' The cell's twip position is converted to pixels, nudged 65 twips down and 30 left, and
        ' the combo is given the cell's width so it covers the cell.
        ComboMover.Top = VB6.TwipsToPixelsY((Rk_FlexGrid1.CellTop + 65))
        ComboMover.Left = VB6.TwipsToPixelsX((Rk_FlexGrid1.CellLeft - 30))

        ComboMover.Width = VB6.TwipsToPixelsX(Rk_FlexGrid1.CellWidth)

        Dim Temp() As String
        ' Each comma-separated part becomes one list entry, so "0,1,2" gives three choices; the
        ' old list is cleared first.
        Temp = Split(ValueToAdd, ",")
        Dim m As Integer
        ComboMover.Items.Clear()

        For m = LBound(Temp) To UBound(Temp)
            ComboMover.Items.Add(Temp(m))
        Next m
        ' The cell's value is set again after the list is rebuilt, so the combo shows the current
        ' value rather than the first choice.
        ComboMover.Text = Rk_FlexGrid1.TextMatrix(SelRow, SelCol)
        ComboMover.Visible = True

        ' The whole text is selected and the combo focused, so typing replaces the value; Enter,
        ' Leave or Accept then write it back to the cell.
        ComboMover.SelectionStart = 0
        ComboMover.SelectionLength = ComboMover.Text.Length
        ComboMover.BringToFront()
        ComboMover.Focus()

        SelCol = 0 : SelRow = 0 : Rk_r = 0 : Rk_c = 0
        Temp = Nothing
        m = Nothing
    End Function

End Class
