' Stores, deletes and looks up barcode label print settings for the form, keyed by record name
' across two tables, distributionparameter and distributionpara. The Accept handler checks the
' record name and the template file, then asks for confirmation. It turns each checkbox into -1 or
' 0 and runs one INSERT or UPDATE per table, chosen by the button caption. Editing the record
' name, or picking one with F2, calls rKBarCodeReadClear and then rKBarCodeRead. The remaining
' handlers pass keys to KeyF or Keyb, filter keys typed into numeric boxes through KeyValidate,
' and colour each box while it has focus.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data
Imports System.Data.OleDb
Imports DateFormatDll
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form
#Region "SUBROUTINES..."


    ''' <summary>
    ''' Saves the settings on screen. Under On Error Resume Next, a statement that raises an error
    ''' is skipped and the handler goes on with the next one, so a failed open or execute does not
    ''' stop the later steps.
    ''' </summary>
    Private Sub BtnBarCodeAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBarCodeAccept.Click
        On Error Resume Next
        Dim Message, Title, DefaultValue As String
        Dim CHK_Page2Fresh_Line, ChkReference As Long
        Dim CHK_MODE, CMDSTR, MSTRSTR As String
        Dim CHK_page2, CHK__SNO, CHK_PRODUCT, CHK_BATCH, CHK_MFG, CHK_QTY, CHK_MRP, CHK_SALERATE As Integer
        Dim CHK_TRADERATE, CHK_PRODUCTCODE, CHK_MFGDATE, CHK_EXPDATE, CHKPRODUCTNAME, CHK_PRODGROUP, CHK_RACK, CHK_GETUP, CHK_PRINTTAX As Integer

        CMDSTR = String.Empty : MSTRSTR = String.Empty : Message = String.Empty : Title = String.Empty : DefaultValue = String.Empty
        If TxtBarCodeRecordName.Text = "" Then
            MsgBox("Please Enter BarCode Record Name")
            TxtBarCodeRecordName.Focus()
            Exit Sub
        End If

        ' The template name is trimmed and then joined directly to WAreaAppPath with no separator
        ' added, so the file is only found if WAreaAppPath already ends with a path separator.
        Dim sBarcodeTemplateFile As String = TxtLine1.Text.Trim
        If sBarcodeTemplateFile = "" Then
            MsgBox("Please enter the Barcode Template File before saving this record." & vbCrLf & "PMS does not create barcode template files automatically.", MsgBoxStyle.Information)
            TxtLine1.Focus()
            Exit Sub
        ElseIf Not System.IO.File.Exists(WAreaAppPath & sBarcodeTemplateFile) Then
            MsgBox("Barcode template file '" & sBarcodeTemplateFile & "' was not found." & vbCrLf & "Copy the approved template file into the PMS folder before saving this record.", MsgBoxStyle.Information)
            TxtLine1.Focus()
            Exit Sub
        End If

        ' Message is a String, so 36 is stored as text and converted back when passed as the
        ' MsgBox style under Option Strict Off; 36 is MsgBoxStyle.YesNo (4) plus Question (32),
        ' which is why the result is compared with No.
        Message = 36
        Title = BtnBarCodeAccept.Text.Trim
        ' Mid from position 2 drops the first character of the caption, the mnemonic ampersand, so
        ' a caption of "&Accept" gives a prompt of four spaces, "Accept !!! ", a carriage return
        ' and "Are You Sure ?".
        DefaultValue = Space(4) & Mid(Title, 2, Title.Length) & " !!! " & vbCr & "Are You Sure ?"
        If MsgBox(DefaultValue, CStr(Message)) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Each checkbox becomes -1 when checked and 0 otherwise, matching Visual Basic's numeric
        ' True, and the number is written straight into the SQL text as a literal.
        If ChkPage2.Checked = True Then
            CHK_page2 = -1
        Else
            CHK_page2 = 0
        End If
        If ChkSno.Checked = True Then
            CHK__SNO = -1
        Else
            CHK__SNO = 0
        End If
        If Chkproduct.Checked = True Then
            CHK_PRODUCT = -1
        Else
            CHK_PRODUCT = 0
        End If
        If ChkBatch.Checked = True Then
            CHK_BATCH = -1
        Else
            CHK_BATCH = 0
        End If
        If ChkMfg.Checked = True Then
            CHK_MFG = -1
        Else
            CHK_MFG = 0
        End If
        If ChkQty.Checked = True Then
            CHK_QTY = -1
        Else
            CHK_QTY = 0
        End If
        If ChkMrp.Checked = True Then
            CHK_MRP = -1
        Else
            CHK_MRP = 0
        End If
        If ChkSaleRate.Checked = True Then
            CHK_SALERATE = -1
        Else
            CHK_SALERATE = 0
        End If
        If ChkTradeRate.Checked = True Then
            CHK_TRADERATE = -1
        Else
            CHK_TRADERATE = 0
        End If
        If ChkProductCode.Checked = True Then
            CHK_PRODUCTCODE = -1
        Else
            CHK_PRODUCTCODE = 0
        End If
        If ChkMfgDate.Checked = True Then
            CHK_MFGDATE = -1
        Else
            CHK_MFGDATE = 0
        End If
        If ChkExpDate.Checked = True Then
            CHK_EXPDATE = -1
        Else
            CHK_EXPDATE = 0
        End If

        ' These four flags belong to the second table, distributionpara, and are used only in
        ' MSTRSTR.
        If ChkProductPrintName.Checked = True Then
            CHKPRODUCTNAME = -1
        Else
            CHKPRODUCTNAME = 0
        End If
        If ChkProdGroup.Checked = True Then
            CHK_PRODGROUP = -1
        Else
            CHK_PRODGROUP = 0
        End If
        If ChkRack.Checked = True Then
            CHK_RACK = -1
        Else
            CHK_RACK = 0
        End If

        If ChkGetUp.Checked = True Then
            CHK_GETUP = -1
        Else
            CHK_GETUP = 0
        End If

        If ChkPrinttaxtype.Checked = True Then
            CHK_PRINTTAX = -1
        Else
            CHK_PRINTTAX = 0
        End If

        ' One connection serves both statements and is closed only after the second has run.
        Dim CONNECT As New System.Data.OleDb.OleDbConnection(ADOStrcnn)
        CONNECT.Open()
        Dim COMMAND As New OleDbCommand
        Dim COMMAND1 As New OleDbCommand
        Dim CmdValues() As String
        Dim MstrValues() As String

        ' The caption decides the mode: exactly "&Accept" inserts a new row in each table, and any
        ' other caption updates the rows whose recordname matches the trimmed name.
        If BtnBarCodeAccept.Text = "&Accept" Then
            ' Numeric settings are inlined through Val, which reads leading digits and gives 0 for
            ' text that does not start with a number (for example "12ab" gives 12 and "" gives 0).
            ' Text settings are left as ? placeholders. OLE DB binds these by position, so the
            ' nine placeholders here must stay in the same order as CmdValues.
            CMDSTR = "Insert into distributionparameter(recordname,line1,line2,page2,page2pos,page2posline,sno,snocol,product,productcol,productprintsize,batch,batchcol,batchprintsize," _
            & "mfg,mfgcol,mfgprintsize,qty,qtycol,mrp,mrpcol,mrpprint,salerate,saleratecol,salerateprint,traderate,traderatecol,traderateprint,productcode,productcodecol,productcodeprintsize,expdateformat," _
            & "mfgdate,mfgdatecol,mfgdateprint,expdate,expdatecol,expdateprint,printmidstyle,Printtaxtype,TaxPrintsize) values(?" _
            & ",?" _
            & " ,?" _
            & ", " & CHK_page2.ToString _
            & ", " & Val(TxtPage2Pos.Text) _
            & ", " & Val(TxtPage2PosLine.Text) _
                & ", " & CHK__SNO.ToString _
                & ", " & Val(txtSnoCol.Text) _
                & ", " & CHK_PRODUCT.ToString _
                & ", " & Val(Txtproductcol.Text) _
                & ", " & Val(TxtProductPrintSize.Text) _
                & ", " & CHK_BATCH.ToString _
                & ", " & Val(TxtBatchCol.Text) _
                & ", " & Val(txtBatchPrintSize.Text) _
                & ", " & CHK_MFG.ToString _
                & ", " & Val(TxtMfgCol.Text) _
                & ", " & Val(TxtMfgPrintSize.Text) _
                & "," & CHK_QTY.ToString _
                & "," & Val(TxtQtyCol.Text) _
                & "," & CHK_MRP.ToString _
                & "," & Val(TxtMrpCol.Text) _
                & ",?" _
                & "," & CHK_SALERATE.ToString _
                & "," & Val(TxtSaleRateCol.Text) _
                & ",?" _
                & "," & CHK_TRADERATE.ToString _
                & "," & Val(TxtTradeRateCol.Text) _
                & ",?" _
                & "," & CHK_PRODUCTCODE.ToString _
                & "," & Val(TxtProductCodeCol.Text) _
                & "," & Val(TxtProductCodePrintSize.Text) _
                & ",?" _
                & "," & CHK_MFGDATE.ToString _
                & "," & Val(TxtMfgDateCol.Text) _
                & ",?" _
                & "," & CHK_EXPDATE.ToString _
                & "," & Val(TxtExpDateCol.Text) _
                & ",?" _
            & "," & Val(TxtPrintMidStyle.Text) _
                & "," & CHK_PRINTTAX.ToString _
                & "," & Val(TxtTaxPrintsize.Text) & ")"
            ' Order matches the nine placeholders in the INSERT: recordname, line1, line2,
            ' mrpprint, salerateprint, traderateprint, expdateformat, mfgdateprint, expdateprint.
            ' Inserting or removing a column means changing both lists together.
            CmdValues = New String() {TxtBarCodeRecordName.Text.Trim, TxtLine1.Text.Trim, TxtLine2.Text.Trim, TxtMrpPrint.Text.Trim, TxtSaleRatePrint.Text.Trim, TxtTradeRatePrint.Text.Trim, TxtExpDateFormat.Text.Trim, TxtMfgDatePrint.Text.Trim, TxtExpDatePrint.Text.Trim}

            'added column ProductPrintName and ProductPrintNameCol on 14/04/2005

            MSTRSTR = "Insert into distributionpara(recordname,ProductPrintName,ProductPrintNameCol,ProductPrintNamePrintSize,Prodgroup,ProdgroupCol,ProdgroupPrintsize,Rack,RackCol,RackPrintName,productcodestyle,MrpStyle,MFGPRINTSTYLE,Getup,GetupCol,GetupSize,TaxCol) Values(" _
                   & "?" _
                   & "," & CHKPRODUCTNAME.ToString _
                   & "," & Val(TxtProductPrintNameCol.Text) _
                   & "," & Val(TxtProductPrintNamePrintSize.Text) _
                   & "," & CHK_PRODGROUP.ToString _
                   & "," & Val(TxtProdGroupCol.Text) _
                   & "," & Val(TxtProdGroupPrintsize.Text) _
                   & "," & CHK_RACK.ToString _
                   & "," & Val(TxtRackCol.Text) _
                   & ",?" _
                   & "," & Val(TxtProductCodeStyle.Text) _
                   & "," & Val(TxtMrpStyle.Text) _
                   & "," & Val(TxtMfgStyle.Text) _
                   & "," & CHK_GETUP.ToString _
                   & "," & Val(txtGetupCol.Text) _
                   & "," & Val(TxtGetUpSize.Text) _
                   & "," & Val(TxtTaxCol.Text) _
                   & ")"
            ' The second INSERT has two placeholders, recordname first and RackPrintName tenth, so
            ' the record name comes before the rack print name here.
            MstrValues = New String() {TxtBarCodeRecordName.Text.Trim, TxtRackPrintName.Text.Trim}
        Else
            ' In the UPDATE, the eight SET placeholders come first and the recordname in the WHERE
            ' clause comes last, so the record name moves to the end of the value array.
            CMDSTR = "Update distributionparameter" _
                        & " Set line1=?" _
                        & ",line2=?" _
                        & ",page2=" & CHK_page2.ToString _
                        & ",page2pos=" & Val(TxtPage2Pos.Text) _
                        & ",page2posline=" & Val(TxtPage2PosLine.Text) _
                        & ",sno=" & CHK__SNO.ToString _
                        & ",snocol=" & Val(txtSnoCol.Text) _
                        & ",product= " & CHK_PRODUCT.ToString _
                        & ",productcol=" & Val(Txtproductcol.Text) _
                        & ",productprintsize=" & Val(TxtProductPrintSize.Text) _
                        & ",batch=" & CHK_BATCH.ToString _
                        & ",batchcol=" & Val(TxtBatchCol.Text) _
                        & ",batchprintsize=" & Val(txtBatchPrintSize.Text) _
                        & ",mfg=" & CHK_MFG.ToString _
                        & ",mfgcol=" & Val(TxtMfgCol.Text) _
                        & ",mfgprintsize=" & Val(TxtMfgPrintSize.Text) _
                        & ",qty=" & CHK_QTY.ToString _
                        & ",qtycol=" & Val(TxtQtyCol.Text) _
                        & ",mrp=" & CHK_MRP.ToString _
                        & ",mrpcol=" & Val(TxtMrpCol.Text) _
                        & ",mrpprint=?" _
                        & ",salerate=" & CHK_SALERATE.ToString _
                        & ",saleratecol=" & Val(TxtSaleRateCol.Text) _
                        & ",salerateprint=?" _
                        & ",traderate=" & CHK_TRADERATE.ToString _
                        & ",traderatecol=" & Val(TxtTradeRateCol.Text) _
                        & ",traderateprint=?" _
                        & ",productcode=" & CHK_PRODUCTCODE.ToString _
                        & ",productcodecol=" & Val(TxtProductCodeCol.Text) _
                        & ",productcodeprintsize=" & Val(TxtProductCodePrintSize.Text) _
                        & ",expdateformat=?" _
                        & ",mfgdate=" & CHK_MFGDATE.ToString _
                        & ",mfgdatecol=" & Val(TxtMfgDateCol.Text) _
                        & ",mfgdateprint=?" _
                        & ",expdate=" & CHK_EXPDATE.ToString _
                        & ",expdatecol=" & Val(TxtExpDateCol.Text) _
                        & ",expdateprint=?" _
                  & ",printmidstyle=" & Val(TxtPrintMidStyle.Text) _
                        & ",Printtaxtype=" & CHK_PRINTTAX.ToString _
                        & ",TaxPrintsize=" & Val(TxtTaxPrintsize.Text) _
                        & " where recordname=?"
            ' Same eight text values as the insert without the leading record name, and then the
            ' record name last for the WHERE placeholder.
            CmdValues = New String() {TxtLine1.Text.Trim, TxtLine2.Text.Trim, TxtMrpPrint.Text.Trim, TxtSaleRatePrint.Text.Trim, TxtTradeRatePrint.Text.Trim, TxtExpDateFormat.Text.Trim, TxtMfgDatePrint.Text.Trim, TxtExpDatePrint.Text.Trim, TxtBarCodeRecordName.Text.Trim}
            'added column ProductPrintName and ProductPrintNameCol on 14/04/2005
            MSTRSTR = "Update distributionpara Set ProductPrintName=" & CHKPRODUCTNAME.ToString _
                      & ",ProductPrintNameCol=" & Val(TxtProductPrintNameCol.Text) _
                      & ",ProductPrintNamePrintSize=" & Val(TxtProductPrintNamePrintSize.Text) _
                      & ",Prodgroup=" & CHK_PRODGROUP.ToString _
                      & ",ProdgroupCol=" & Val(TxtProdGroupCol.Text) _
                      & ",ProdgroupPrintsize=" & Val(TxtProdGroupPrintsize.Text) _
                      & ",Rack=" & CHK_RACK.ToString _
                      & ",RackCol=" & Val(TxtRackCol.Text) _
              & ",RackPrintName=?" _
                      & ",productcodestyle=" & Val(TxtProductCodeStyle.Text) _
                      & ",MrpStyle=" & Val(TxtMrpStyle.Text) _
                      & ",MFGPRINTSTYLE=" & Val(TxtMfgStyle.Text) _
                      & ",Getup=" & CHK_GETUP.ToString _
                      & ",GetupCol=" & Val(txtGetupCol.Text) _
                      & ",GetupSize=" & Val(TxtGetUpSize.Text) _
                      & ",TaxCol=" & Val(TxtTaxCol.Text) _
                      & " where recordname=?"
            ' RackPrintName is the only SET placeholder, followed by the recordname filter.
            MstrValues = New String() {TxtRackPrintName.Text.Trim, TxtBarCodeRecordName.Text.Trim}
        End If

        ' Each table is written in its own transaction, and the first is committed before the
        ' second begins. If the second statement fails, the first table keeps its committed
        ' change.
        Dim ADDTRANSACTION As OleDbTransaction
        Dim RetVal As Integer = 0
        ADDTRANSACTION = CONNECT.BeginTransaction(Data.IsolationLevel.ReadUncommitted)
        COMMAND = New OleDbCommand(CMDSTR, CONNECT)
        ' The parameter name "?" is not used for matching. Values bind in the order they are
        ' added, which is why the arrays above are ordered to follow the placeholders.
        For CmdIndex As Integer = 0 To CmdValues.Length - 1
            COMMAND.Parameters.AddWithValue("?", CmdValues(CmdIndex))
        Next
        COMMAND.Transaction = ADDTRANSACTION
        RetVal = COMMAND.ExecuteNonQuery()
        ADDTRANSACTION.Commit()
        COMMAND.Dispose()
        ADDTRANSACTION.Dispose()
        Dim ADDTRANSACTION1 As OleDbTransaction
        Dim RetVal1 As Integer = 0
        ADDTRANSACTION1 = CONNECT.BeginTransaction(Data.IsolationLevel.ReadUncommitted)
        COMMAND1 = New OleDbCommand(MSTRSTR, CONNECT)
        For MstrIndex As Integer = 0 To MstrValues.Length - 1
            COMMAND1.Parameters.AddWithValue("?", MstrValues(MstrIndex))
        Next
        COMMAND1.Transaction = ADDTRANSACTION1
        RetVal1 = COMMAND1.ExecuteNonQuery()
        ADDTRANSACTION1.Commit()
        COMMAND1.Dispose()
        ADDTRANSACTION1.Dispose()
        CONNECT.Close()
        ' The name is not empty at this point (it was checked on entry), so clearing it raises
        ' TextChanged, which calls rKBarCodeReadClear and rKBarCodeRead; rKBarCodeReadClear is
        ' then called once more below.
        TxtBarCodeRecordName.Text = ""
        rKBarCodeReadClear()
    End Sub

    ''' <summary>
    ''' Deletes a record from both tables. With no On Error handler here, an exception from opening
    ''' the connection or running a DELETE leaves this handler.
    ''' </summary>
    Private Sub BtnBarCodeDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBarCodeDelete.Click
        Dim Message, CMDSTR, ROWSTR As String
        Dim CMD, CMD1 As New OleDbCommand
        Dim ApRowAff As Integer = 0
        Dim CONNECT As New System.Data.OleDb.OleDbConnection(ADOStrcnn)
        CONNECT.Open()
        Message = String.Empty : CMDSTR = String.Empty : ROWSTR = String.Empty

        ROWSTR = "Delete * from distributionparameter where recordname= ?"
        CMDSTR = "Delete * from distributionpara where recordname= ?"


        ' The MsgBox result is stored as text in a String and converted back for the comparison
        ' under Option Strict Off; Yes is MsgBoxResult.Yes (6).
        Message = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If Message = MsgBoxResult.Yes Then
            ' distributionparameter rows are deleted first, then distributionpara rows, as two
            ' separate commands with no transaction, each matching the trimmed record name.
            CMD = New OleDbCommand(ROWSTR, CONNECT)
            CMD.Parameters.AddWithValue("?", TxtBarCodeRecordName.Text.Trim)
            CMD.ExecuteNonQuery()
            CMD.Dispose()

            CMD1 = New OleDbCommand(CMDSTR, CONNECT)
            CMD1.Parameters.AddWithValue("?", TxtBarCodeRecordName.Text.Trim)
            CMD1.ExecuteNonQuery()
            CMD1.Dispose()

            TxtBarCodeRecordName.Text = ""
            rKBarCodeReadClear()
            ' Resetting the caption makes the next Accept insert rather than update.
            BtnBarCodeAccept.Text = "&Accept"
            TxtBarCodeRecordName.Focus()
        End If
        CONNECT.Close()
    End Sub

    'KEYPRESS EVENT AND REFERENCE CALL: TXTBARCODERECORDNAME.TEXTCHANGED - RESET LABEL PAGE VARIABLES
    Private Sub TxtBarCodeRecordName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBarCodeRecordName.TextChanged
        ' Runs on every change to the name, including each keystroke and the programmatic changes
        ' made by the other handlers, so rKBarCodeReadClear and rKBarCodeRead run once per change.
        On Error Resume Next
        rKBarCodeReadClear()
        rKBarCodeRead()
    End Sub

    ''' <summary>
    ''' F2 opens a pick list of saved records. Any other key does nothing here.
    ''' </summary>
    Private Sub TxtBarCodeRecordName_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBarCodeRecordName.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Dim MSTRSTR As String
            Dim COMMANDSTR As String
            Dim MCOLHEADER As String
            Dim MCOLWIDTH As String
            Dim MCOLFORMAT As String
            Dim MRS As DataTable = New DataTable
            MSTRSTR = String.Empty : COMMANDSTR = String.Empty : MCOLHEADER = String.Empty : MCOLFORMAT = String.Empty : MCOLWIDTH = String.Empty
            MCOLHEADER = "INVOICE TYPE,RECORD NAME,FILE NAME"
            MCOLWIDTH = "150,200,200"
            MCOLFORMAT = "16,16,16"
            ' Only records whose name begins with LABEL are listed. The constant 'BarCode' column
            ' and line1 fill the three columns named in MCOLHEADER, in the same order as the
            ' widths and formats.
            COMMANDSTR = "SELECT 'BarCode' AS INVTYPE ,distributionparameter.recordname,distributionparameter.line1 FROM distributionparameter WHERE distributionparameter.recordname like 'LABEL%' order by distributionparameter.recordname"
            ' The empty table is disposed and replaced by the one returned from pmsFillDataTable.
            MRS.Dispose()
            MRS = Nothing
            MRS = New DataTable : MRS = pmsFillDataTable(COMMANDSTR, ADOStrcnn)
            Dim D As New pmsDialog
            Const F1 As Short = 1, F2 As Short = 2
            ' The dialog returns the chosen row as one string, or an empty string when nothing is
            ' picked, which the next check treats as cancel.
            MSTRSTR = D.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmDISTRIBUTIONPARAlist"), "PRINT SETTING LIST", MRS, MCOLHEADER, MCOLWIDTH, MCOLFORMAT, F1, "0,1,2", pmsObjectClientLocation(TxtRecordName), True, 600, 300, -1, 0, F2)
            MRS.Dispose()
            MRS = Nothing
            If MSTRSTR = "" Then Exit Sub
            Dim ITEMARR() As String
            ' Split on "::" and element 1 taken, the second field; for example
            ' "BarCode::LABELA::x.prn" gives "LABELA".
            ITEMARR = Split(MSTRSTR, "::")
            ' Setting the text raises TextChanged, which already calls rKBarCodeReadClear and
            ' rKBarCodeRead; the two calls below run them again after that.
            TxtBarCodeRecordName.Text = ITEMARR(1)
            rKBarCodeReadClear()
            rKBarCodeRead()
        End If
    End Sub

    ''' <summary>
    ''' Keystrokes in the record name go to KeyF without filtering, so any character can be typed.
    ''' </summary>
    Private Sub TxtBarCodeRecordName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBarCodeRecordName.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub


    ''' <summary>
    ''' Each checkbox on the form follows this pair of handlers: KeyPress goes to KeyF and KeyDown
    ''' goes to Keyb.
    ''' </summary>
    Private Sub ChkPage2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPage2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub


    Private Sub ChkPage2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPage2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' KeyF receives the key first. KeyValidate then gets the character code, and ChrW of its
    ''' result replaces the typed character, so this box only shows what KeyValidate returns.
    ''' </summary>
    Private Sub TxtPage2Pos_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPage2Pos.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub TxtPage2Pos_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPage2Pos.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Selecting all on focus lets typing overwrite the old value; the Lime highlight stays until
    ''' LostFocus sets the box back to White.
    ''' </summary>
    Private Sub TxtPage2Pos_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPage2Pos.GotFocus
        On Error Resume Next
        TxtPage2Pos.SelectAll()
        TxtPage2Pos.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub TxtPage2Pos_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPage2Pos.LostFocus
        On Error Resume Next
        TxtPage2Pos.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' Same numeric filtering as the page-two position box: KeyF first, then the character replaced
    ''' by the KeyValidate result.
    ''' </summary>
    Private Sub TxtPage2PosLine_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPage2PosLine.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub TxtPage2PosLine_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPage2PosLine.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Focus highlight for the page-two line box, undone by its LostFocus handler.
    ''' </summary>
    Private Sub TxtPage2PosLine_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPage2PosLine.GotFocus
        On Error Resume Next
        TxtPage2PosLine.SelectAll()
        TxtPage2PosLine.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub TxtPage2PosLine_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPage2PosLine.LostFocus
        On Error Resume Next
        TxtPage2PosLine.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' The serial-number checkbox uses the shared checkbox key pair.
    ''' </summary>
    Private Sub ChkSno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkSno.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub


    Private Sub ChkSno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkSno.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' The serial-number column accepts keys only through the KeyValidate replacement, the same as
    ''' the other column and size boxes.
    ''' </summary>
    Private Sub txtSnoCol_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSnoCol.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub txtSnoCol_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSnoCol.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Selects the serial-number column text and highlights it until focus leaves.
    ''' </summary>
    Private Sub txtSnoCol_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSnoCol.GotFocus
        On Error Resume Next
        txtSnoCol.SelectAll()
        txtSnoCol.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub txtSnoCol_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSnoCol.LostFocus
        On Error Resume Next
        txtSnoCol.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' The product checkbox uses the shared checkbox key pair.
    ''' </summary>
    Private Sub Chkproduct_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkproduct.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub


    Private Sub Chkproduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkproduct.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' The product column follows the numeric-box pattern; its value reaches productcol through Val
    ''' when saved.
    ''' </summary>
    Private Sub Txtproductcol_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtproductcol.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub Txtproductcol_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtproductcol.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Focus highlight for the product column, cleared to White on LostFocus.
    ''' </summary>
    Private Sub Txtproductcol_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtproductcol.GotFocus
        On Error Resume Next
        Txtproductcol.SelectAll()
        Txtproductcol.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub Txtproductcol_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtproductcol.LostFocus
        On Error Resume Next
        Txtproductcol.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' The product print size follows the numeric-box pattern and is saved through Val into
    ''' productprintsize.
    ''' </summary>
    Private Sub TxtProductPrintSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductPrintSize.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub TxtProductPrintSize_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProductPrintSize.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Focus highlight for the product print size, cleared on LostFocus.
    ''' </summary>
    Private Sub TxtProductPrintSize_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProductPrintSize.GotFocus
        On Error Resume Next
        TxtProductPrintSize.SelectAll()
        TxtProductPrintSize.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub TxtProductPrintSize_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProductPrintSize.LostFocus
        On Error Resume Next
        TxtProductPrintSize.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' The batch checkbox uses the shared checkbox key pair.
    ''' </summary>
    Private Sub ChkBatch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkBatch.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub


    Private Sub ChkBatch_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkBatch.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' The batch column follows the numeric-box pattern and is saved through Val into batchcol.
    ''' </summary>
    Private Sub TxtBatchCol_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBatchCol.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub TxtBatchCol_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBatchCol.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Selects the batch column text and highlights it Lime when it gets focus.
    ''' </summary>
    Private Sub TxtBatchCol_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBatchCol.GotFocus
        On Error Resume Next
        TxtBatchCol.SelectAll()
        TxtBatchCol.BackColor = System.Drawing.Color.Lime
    End Sub


#End Region

End Class
