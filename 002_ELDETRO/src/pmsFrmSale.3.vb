' Handles keyboard and focus events for the invoice-number, date, party, challan and totals fields
' of the sale entry form, as one part of the partial pmsFrmSale class. F4 and F2 on the invoice
' number open lookup lists whose sort order comes from a setting in the parameter table. When a
' different number ends up in Txtno, asRejectSaleForm is called with the previous number held in
' TextBox1. The party and batch pickers return "::"-separated rows that are split into form fields
' or the current grid row, and edits to discounts and adjustments recompute the bill gross through
' pmsModSale. Nearly every handler starts with On Error Resume Next, so a failing step is skipped
' and the statements after it still run.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports pmsRmAppNet4V2.pmsRmAppGbNet
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Imports ELDETRO.pMSGuidSourceNet4v2.DMBillPassingNet
Imports ELDETRO.pMSGuidSourceNet4v2.DMNewRateID
Imports ELDETRO.pMSGuidSourceNet4v2.DMReadExcelDataNet
Imports ELDETRO.pMSGuidSourceNet4v2.DMSaleNetV2
Imports ELDETRO.pMSGuidSourceNet4v2.DMSaleOrderNet
Imports ELDETRO.pMSGuidSourceNet4v2.DMWebResponsesGbNet
Imports ELDETRO.pmsSmEssNet4v2.pmsSmEssGBNet
Imports CrystalDecisions.Windows.Forms
Imports pmsPartyModificationNet4v2
Imports pmsMarqueeNet4v2
Imports pmsEngToHinConverterNet4v2
Imports System.ComponentModel
Imports Word = Microsoft.Office.Interop.Word
Imports pmsConversionNet4v2.pmsConversionGbNet

Partial Public Class pmsFrmSale
    Inherits System.Windows.Forms.Form

    Private Sub TxtNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo.KeyUp
        ' Because of On Error Resume Next, a failed query or a missing column does not stop the
        ' handler, and the checks that follow still run on whatever values are left.
        On Error Resume Next
        '------------admin-----------
        Dim str_admin As String = String.Empty

        ' F4 shows the sale invoices in a grid bound straight to Txtno. F2, further down, shows
        ' them through the pmsDialog invoice list instead.
        If e.KeyCode = Keys.F4 Then

            '-----------admin-------
            Dim TblSaleSnoEntry As New DataTable
            ' Reads the sort-direction setting. In this query, comboascdsc is aliased to ASDS so
            ' that it can be read by name.
            str_admin = "select parameter.comboascdsc as ASDS From parameter"
            TblSaleSnoEntry.Clear()
            TblSaleSnoEntry.Dispose()

            TblSaleSnoEntry = New DataTable

            TblSaleSnoEntry = pmsCommon.pmsReturnDataTable(str_admin)
            Dim ASDS As Boolean
            ' If the parameter table has no rows, ASDS keeps its Boolean default of False, so the
            ' list sorts descending. If the row exists but the value is NULL, ASDS becomes True,
            ' so the list sorts ascending.
            If TblSaleSnoEntry.Rows.Count > 0 Then
                If IsDBNull(TblSaleSnoEntry.Rows(0).Item("ASDS")) = False Then
                    ASDS = TblSaleSnoEntry.Rows(0).Item("ASDS")
                Else
                    ASDS = True
                End If
            End If
            '----------------------

            Dim totalcondition As String = String.Empty
            ' The ORDER BY sorts by date, then series, then csno, so invoices that share a date
            ' stay grouped by series in serial order. All three keys use the same direction.
            If ASDS = True Then
                totalcondition = " order by sale.invdate asc,sale.seriesname asc, sale.csno asc"

            Else
                totalcondition = " order by sale.invdate desc,sale.seriesname desc, sale.csno desc"
            End If


            Dim strSQLnFinal As String = String.Empty

            Dim strFields As String = String.Empty

            Dim strWidth As String = String.Empty
            Dim strSQLnAlign As String = String.Empty
            Dim P_iMeterNo As String = String.Empty
            Dim strPreNo As String = String.Empty

            ' TextBox1 holds the invoice number before the lookup. It is compared with Txtno after
            ' the grid closes to see whether the user picked a different invoice.
            strPreNo = TextBox1.Text
            P_iMeterNo = BtnAccept.Text
            ' strFields, strWidth and strSQLnAlign are parallel comma lists. Each has eight
            ' entries, one per selected column, so changing the SELECT means changing all three
            ' together.
            strFields = "INV NO,INV DATE,PARTY NAME,TOTAL,PROD TAX,PROD DIS,CASH DIS,GROSS"
            strWidth = "90,70,175,90,100,100,100,100"
            strSQLnAlign = "16,16,16,64,64,64,64,64"
            strSQLnFinal = "SELECT Sale.invno, CONVERT(Sale.invdate,NVARCHAR(10),103), party.pname,  Format(Sale.total,'########0.00'), Format(Sale.prodwisetax,'########0.00'), Format(Sale.prodwisediscount,'########0.00'), Format(Sale.cashdiscount,'########0.00'), Format(Sale.gross,'########0.00') FROM Sale LEFT JOIN party ON Sale.pcode = party.pcode"
            strSQLnFinal = "SELECT Sale.invno, CONVERT(NVARCHAR(10),Sale.invdate,3), party.pname,  CONVERT(NUMERIC(18,2),Sale.total), CONVERT(NUMERIC(18,2),Sale.prodwisetax),   CONVERT(NUMERIC(18,2),Sale.prodwisediscount),  CONVERT(NUMERIC(18,2),Sale.cashdiscount),  Convert(NUMERIC(18, 2), Sale.gross)  FROM Sale LEFT JOIN party ON Sale.pcode = party.pcode  where ((CASE WHEN sale.gross IS NULL THEN 0 ELSE sale.gross END) <> 0) " + totalcondition

            ' The query passed to the grid is the last one built here. It returns the date as
            ' dd/MM/yyyy and the amounts as text with two decimals, and it keeps only sales whose
            ' gross is non-zero.
            strSQLnFinal = "SELECT Sale.invno, format(Sale.invdate,'dd/MM/yyyy') as InvDate, party.pname,  format(Sale.total,'0.00') as Total, format(Sale.prodwisetax,'0.00') as prodwisetax,   format(Sale.prodwisediscount,'0.00') as prodwisediscount,  format(Sale.cashdiscount,'0.00') as cashdiscount, format(Sale.gross,'0.00') as gross  FROM Sale LEFT JOIN party ON Sale.pcode = party.pcode  where sale.gross  <> 0   " + totalcondition

            TblSaleSnoEntry.Dispose()
            TblSaleSnoEntry = New DataTable
            ' Both branches run the same query and bind the same grid. They differ only in the
            ' caption, which is "INVOICE DETAILS" when sorting ascending and "PREV ENTRY DETAILS"
            ' when sorting descending.
            If ASDS = True Then
                TblSaleSnoEntry = pmsCommon.pmsReturnDataTable(strSQLnFinal)
                JK_ModCommonDataGrid.JKBindDataGrid(Txtno, TblSaleSnoEntry, 1, 0, "INVOICE DETAILS", pmsCommon.pmsCon, Txtno, strWidth, strSQLnAlign, ",dd/MM/yy,,######0.00,######0.00,######0.00,######0.00,######0.00", strFields)

            Else
                TblSaleSnoEntry = pmsCommon.pmsReturnDataTable(strSQLnFinal)
                JK_ModCommonDataGrid.JKBindDataGrid(Txtno, TblSaleSnoEntry, 1, 0, "PREV ENTRY DETAILS", pmsCommon.pmsCon, Txtno, strWidth, strSQLnAlign, ",dd/MM/yy,,######0.00,######0.00,######0.00,######0.00,######0.00", strFields)

            End If


            ' The button caption, the previous number and the window ID are passed to
            ' asRejectSaleForm only when the selection changed. Reopening the list and keeping the
            ' same invoice therefore does nothing more.
            If strPreNo <> Txtno.Text.Trim Then
                asRejectSaleForm(P_iMeterNo, strPreNo, lblWindowID.Text)
            End If


        End If
        ' F2 reads the same sort setting, with the same default rules as F4.
        If e.KeyCode = Keys.F2 Then
            '---------------admin-----------
            Dim TblSaleSnoEntry As New DataTable
            str_admin = "select parameter.comboascdsc as ASDS From parameter"
            TblSaleSnoEntry.Clear()
            TblSaleSnoEntry.Dispose()

            TblSaleSnoEntry = New DataTable

            TblSaleSnoEntry = pmsCommon.pmsReturnDataTable(str_admin)
            Dim ASDS As Boolean
            If TblSaleSnoEntry.Rows.Count > 0 Then
                If IsDBNull(TblSaleSnoEntry.Rows(0).Item("ASDS")) = False Then
                    ASDS = TblSaleSnoEntry.Rows(0).Item("ASDS")
                Else
                    ASDS = True
                End If
            End If
            '------------------------------

            Dim totalconditionf2 As String = String.Empty
            If ASDS = True Then
                totalconditionf2 = " order by sale.invdate asc,sale.seriesname asc, sale.csno asc"
            Else

                totalconditionf2 = " order by sale.invdate desc,sale.seriesname desc, sale.csno desc"
            End If

            Dim strSQLnFinal As String = String.Empty

            Dim strFields As String = String.Empty

            Dim strWidth As String = String.Empty
            Dim strSQLnAlign As String = String.Empty
            Dim P_iMeterNo As String = String.Empty
            Dim strPreNo As String = String.Empty


            strPreNo = TextBox1.Text
            P_iMeterNo = BtnAccept.Text
            strFields = "INV NO,INV DATE,PARTY NAME,TOTAL,PROD TAX,PROD DIS,CASH DIS,GROSS"
            ' The F2 list uses an 80-pixel date column, while the F4 grid uses 70.
            strWidth = "90,80,175,90,100,100,100,100"
            strSQLnAlign = "16,16,16,64,64,64,64,64"
            strSQLnFinal = "SELECT Sale.invno, CONVERT(Sale.invdate,NVARCHAR(10),103), party.pname,  Format(Sale.total,'########0.00'), Format(Sale.prodwisetax,'########0.00'), Format(Sale.prodwisediscount,'########0.00'), Format(Sale.cashdiscount,'########0.00'), Format(Sale.gross,'########0.00') FROM Sale LEFT JOIN party ON Sale.pcode = party.pcode"
            strSQLnFinal = "SELECT Sale.invno, CONVERT(NVARCHAR(10),Sale.invdate,3), party.pname,  CONVERT(NUMERIC(18,2),Sale.total), CONVERT(NUMERIC(18,2),Sale.prodwisetax),   CONVERT(NUMERIC(18,2),Sale.prodwisediscount),  CONVERT(NUMERIC(18,2),Sale.cashdiscount),  Convert(NUMERIC(18, 2), Sale.gross)  FROM Sale LEFT JOIN party ON Sale.pcode = party.pcode  where ((CASE WHEN sale.gross IS NULL THEN 0 ELSE sale.gross END) <> 0) " + totalconditionf2

            Dim listF3 As New pmsDialog
            Dim strNoListF3 As String = String.Empty
            ' The rows in this dialog come from pmsSaleInvoiceDataTable, not from the query string
            ' built above. An empty return means nothing was chosen, and Txtno is then left
            ' unchanged.
            strNoListF3 = listF3.asShowDialog(Me, pmsNewFormDeligate(frmSaleInvoiceList, "frmSaleInvoiceList"), "Invoice List", pmsSaleInvoiceDataTable, strFields, strWidth, strSQLnAlign, 0, "0", pmsObjectClientLocation(Txtno), True, 600, 400, 1, 0, 1)
            If strNoListF3 <> "" Then
                Txtno.Text = strNoListF3


            End If

            ' As with F4, the previous number is handed to asRejectSaleForm only when Txtno now
            ' differs from it.
            If strPreNo <> Txtno.Text.Trim Then
                asRejectSaleForm(P_iMeterNo, strPreNo, lblWindowID.Text)
            End If

        End If

    End Sub
    ''' <summary>
    ''' This runs on every change to Txtno, including each keystroke and every programmatic
    ''' assignment such as the one made after an F2 pick.
    ''' </summary>
    Private Sub TxtNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo.TextChanged
        On Error Resume Next

        ' When an earlier number is recorded in TextBox1, it is released through both reject
        ' routines, using the series name, the window handle and the add-new mode, before the new
        ' number is checked.
        If TextBox1.Text.Trim <> "" Then
            pmsModSale.pmsessgbSaleR.pmsRejectSale1(TextBox1.Text, txtSeriesName.Text, Handle.ToInt32, FormOrder.pmssmdjAddNew, Txtno.Text.Trim)
            pmsModSale.pmsessgbSaleR.DM_RejectSale(TextBox1.Text, txtSeriesName.Text, Handle.ToInt32, FormOrder.pmssmdjAddNew, Txtno.Text.Trim)
        End If
        ' The number is checked against the Sale table's Invno and Invdate, and then the
        ' reservation is recorded. Both calls receive Txtno, so they act on the current text.
        Call pmsCommon.SK_CheckMultiStrSno_Sql(Txtno, TextBox1, "Invno", "Invdate", "Sale")
        Call pmsCommon.SK_SavemultiStrSno_Sql(Txtno, "Invno", "Sale")
        ' While the form is in accept mode, the serial grid rows are cleared first.
        ' Sk_GetSaleSnoGrid then reloads them in every mode.
        If BtnAccept.Text = "&Accept" Then
            pmsModSale.Sk_GetSaleSnoGridDelete(Me)
        End If
        pmsModSale.Sk_GetSaleSnoGrid(Me)

    End Sub
    ''' <summary>
    ''' This is the final gate before focus leaves the invoice number. Setting e.Cancel keeps the
    ''' cursor in Txtno until the number can be reserved.
    ''' </summary>
    Private Sub TxtNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtNo.Validating
        On Error Resume Next
        Dim sno As String = String.Empty

        ' Series validation applies only when the series box is shown. When asValidateBillSeries
        ' returns 0, the handler shows a message and returns without setting e.Cancel.
        If txtSeriesName.Visible Then
            If asValidateBillSeries(txtSeriesName.Text, Txtno.Text) = 0 Then
                MsgBox("Invalid Inovice No, Please Select Proper Series Name First.")
                Exit Sub
            End If
        End If

        ' If another entry already holds the number, the message shows whatever sno contains after
        ' the check, and focus stays in Txtno.
        If pmsCommon.Sk_MultiStrNoCreatable_Sql(Txtno, "Invno", "Invdate", "Sale", sno) = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & sno & " ???", MsgBoxStyle.Information)
            e.Cancel = True
        Else
            ' A failed save of the reservation also keeps focus in Txtno, so no later step runs
            ' without a held number.
            If pmsCommon.SK_SavemultiStrSno_Sql(Txtno, "Invno", "Sale") = False Then
                e.Cancel = True
            Else
                ' CheckBox2 acts as a one-shot request. The sale serial data is loaded once, and
                ' the box is cleared so the next validation skips the load.
                If CheckBox2.Checked = True Then
                    pmsModSale.Sk_GetSaleSno(Me)
                    CheckBox2.Checked = False
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Selecting all lets typing replace the whole date. TxtGrid is hidden so that no pop-up list
    ''' stays open over the header fields.
    ''' </summary>
    Private Sub Mskdate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mskdate.GotFocus
        On Error Resume Next
        Mskdate.SelectAll()
        TxtGrid.Visible = False

        asSetTooTip(sender)

    End Sub
    ''' <summary>
    ''' Like most fields on this form, the date forwards its key events to DateFormatDll's Keyb and
    ''' KeyF.
    ''' </summary>
    Private Sub Mskdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Mskdate.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub Mskdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Mskdate.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' This shows the stock batches for product P_Pno and copies the chosen batch into the current
    ''' row of dg. The columns set are 1 for batch, 4 for MRP, 5 for purchase rate and 6 for sale
    ''' rate.
    ''' </summary>
    Private Sub asLoadBatch(ByVal P_Pno As String)

        Dim intCurrentrow As Integer
        ' This read comes before On Error Resume Next, so the routine must be called while dg has
        ' a current row. Without one, the error is raised to the caller.
        intCurrentrow = dg.CurrentRow.Index
        On Error Resume Next
        Chkgrid.Checked = True

        ' Val turns a non-numeric product code into 0, so such a call queries pno1=0. The rows are
        ' kept in the shared pms_Tbl_StockDataTable, ordered by batch number.
        pmsMdlBackGroundWorker.pms_Tbl_StockDataTable = pmsCommon.pmsReturnDataTable("select pno1,batchno,quantity,mrp,salerate,purchaserate from stock where pno1=" & Val(P_Pno) & " order by batchno")

        Dim StrBtachQuery As String = String.Empty
        Dim strFields As String = String.Empty
        Dim strSQL As String = String.Empty
        Dim strWidth As String = String.Empty
        StrBtachQuery = "Batchno,Quantity,Mrp,Salerate,Purchaserate"
        strFields = "BATCH NO,QTY,M.R.P,SALE RATE,PUR RATE"
        strWidth = "100,100,100,100,100"
        strSQL = "16,64,64,64,64"

        Dim retValue As Object
        Dim c As DataGridViewCell
        c = dg(0, RowIndex)

        Dim dlg As New pmsDialog
        ' The return list "0,1,2,3,4" asks for all five columns. The result holds Batchno,
        ' Quantity, Mrp, Salerate and Purchaserate in that order, joined by "::".
        retValue = dlg.asShowDialog_Batch(Me, dg(0, intCurrentrow).Value & " Batch List", StrBtachQuery, Val(P_Pno), strFields, strWidth, strSQL, 0, "0,1,2,3,4", pmsGridClientLocation(dg, intCurrentrow, 1), True, 600, 200, -1)

        ' A cancelled dialog returns an empty string, and the row is left as it was.
        If retValue = "" Then
            Exit Sub
        End If

        Dim arrData() As String
        ' For example, "B12::40::55.00::0::48.00" puts B12 in cell 1, 55.00 in cell 4, 48.00 in
        ' cell 5 and 0 in cell 6.
        arrData = Split(retValue, "::")
        dg.Rows(intCurrentrow).Cells(1).Value = arrData(0)
        dg.Rows(intCurrentrow).Cells(4).Value = arrData(2)
        dg.Rows(intCurrentrow).Cells(5).Value = arrData(4)
        dg.Rows(intCurrentrow).Cells(6).Value = arrData(3)

        ' When the batch has no sale rate, the cursor goes to the sale-rate cell (6) so that one
        ' can be typed in. Otherwise it skips ahead to cell 7.
        If Val(arrData(3)) = 0 Then
            dg(6, intCurrentrow).Selected = True
            dg.CurrentCell = dg(6, intCurrentrow)
            dg.Rows(intCurrentrow).Cells(6).Selected = True
            dg.CurrentCell = dg(6, intCurrentrow)
        Else
            dg(7, intCurrentrow).Selected = True
            dg.Rows(intCurrentrow).Cells(7).Selected = True
            dg.CurrentCell = dg(7, intCurrentrow)
        End If

    End Sub
    ''' <summary>
    ''' Double-click opens the party list at any time, even when the typed name is already valid.
    ''' </summary>
    Private Sub TxtPname_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPname.DoubleClick
        On Error Resume Next
        Dim strFields As String = String.Empty
        Dim strWidth As String = String.Empty
        Dim strSQLnAlign As String = String.Empty

        '--------------------------Party1-----------------------------
        strFields = "CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,PINCODE,PHONE1,PHONE2,PHONE3,BST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON,BILLINGON"
        strWidth = "100,200,200,200,100,100,100,100,100,100,100,100,100,100,100,100,100,100"
        strSQLnAlign = "16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16"
        '--------------------------------------------------------------

        Dim listF21 As New pmsDialog
        Dim strNoListF21 As String = String.Empty
        '----------------------------party1--------------------------
        strNoListF21 = listF21.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmPartyList"), "Party List", pmsPartyDataTable, strFields, strWidth, strSQLnAlign, 1, "0,1,2,4,7,17", pmsObjectClientLocation(TxtPname), True, 600, 300, 1, 0, 1)
        '----------------------------------------------------------------
        If strNoListF21 = "" Then
            Exit Sub
        End If
        Dim P_Field() As String
        ' The return columns "0,1,2,4,7,17" arrive in this order: code, name, address1, city,
        ' phone1 and billing-on. Their positions 0 to 5 map to TxtPcode, TxtPname, TextBox3,
        ' txtCity, txtMobileNo and txtBillingOn.
        P_Field = Split(strNoListF21, "::")
        TxtPname.Text = P_Field(1)
        TxtPcode.Text = P_Field(0)
        txtMobileNo.Text = P_Field(4)
        txtCity.Text = P_Field(3)
        TextBox3.Text = P_Field(2)
        txtBillingOn.Text = P_Field(5)
        ' After a pick, the simulated Tab moves focus on to the next field.
        SendKeys.Send("{TAB}")

    End Sub
    ''' <summary>
    ''' The tab stops on Txtno and Mskdate are restored whenever they have been switched off, so
    ''' that tabbing can reach them again from the party field onward.
    ''' </summary>
    Private Sub TxtPname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPname.GotFocus
        On Error Resume Next
        TxtPname.SelectAll()
        TxtGrid.Visible = False
        If Txtno.TabStop = False Then
            Txtno.TabStop = True
        End If

        If Mskdate.TabStop = False Then
            Mskdate.TabStop = True
        End If

        asSetTooTip(sender)
    End Sub
    ''' <summary>
    ''' Escape jumps from the party name straight to the item grid.
    ''' </summary>
    Private Sub TxtPname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPname.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This handler has no On Error Resume Next, so errors in the lookup or the split reach the
    ''' caller.
    ''' </summary>
    Private Sub TxtPname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPname.KeyPress
        ' Codes 97 to 122 are the lowercase letters a to z, so party names are always entered in
        ' upper case.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = UCase(e.KeyChar)
        End If
        Dim strNo As String = String.Empty
        ' Enter opens the party list when the name is blank or when SK_Strvalidate_Sql rejects it
        ' against Party.Pname. A name it accepts just passes Enter on to KeyF.
        If Asc(e.KeyChar) = 13 Then
            If LTrim(RTrim(TxtPname.Text)) = "" Or pmsCommon.SK_Strvalidate_Sql(TxtPname, TxtPcode, "Pcode", "Pname", "Party", "") = False Then
                Dim strFields As String = String.Empty
                Dim strWidth As String = String.Empty
                Dim strSQLnAlign As String = String.Empty

                '--------------------------Party1-----------------------------
                strFields = "CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,PINCODE,PHONE1,PHONE2,PHONE3,BST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON,BILLINGON"
                strWidth = "100,200,200,200,100,100,100,100,100,100,100,100,100,100,100,100,100,100"
                strSQLnAlign = "16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16"
                '--------------------------------------------------------------

                Dim listF21 As New pmsDialog
                Dim strNoListF21 As String = String.Empty
                '----------------------------party1--------------------------
                strNoListF21 = listF21.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmPartyList"), "Party List", pmsPartyDataTable, strFields, strWidth, strSQLnAlign, 1, "0,1,2,4,7,17", pmsObjectClientLocation(TxtPname), True, 600, 300, 1, 0, 1)
                '----------------------------------------------------------------
                If strNoListF21 = "" Then
                    Exit Sub
                End If

                Dim P_Field() As String
                P_Field = Split(strNoListF21, "::")
                TxtPname.Text = P_Field(1)
                TxtPcode.Text = P_Field(0)
                txtMobileNo.Text = P_Field(4)
                txtCity.Text = P_Field(3)
                TextBox3.Text = P_Field(2)
                txtBillingOn.Text = P_Field(5)
                Call DateFormatDll.Module1.KeyF(e)
            Else

                Call DateFormatDll.Module1.KeyF(e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the name resets TxtPcode to "0". The party code therefore never keeps a stale value
    ''' for an empty name.
    ''' </summary>
    Private Sub TxtPname_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPname.TextChanged
        On Error Resume Next
        If LTrim(RTrim(TxtPname.Text)) = "" Then
            TxtPcode.Text = "0"
        End If
        ' The party button is in the tab order only while the name is empty. Once a name is
        ' present, tabbing skips it.
        If LTrim(RTrim(TxtPname.Text)) <> "" Then
            BtnParty.TabStop = False
        Else
            BtnParty.TabStop = True
        End If
    End Sub
    Private Sub TxtThrough_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        TxtThrough.SelectAll()
        TxtGrid.Visible = False
        asSetTooTip(sender)
    End Sub
    Private Sub TxtThrough_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' Letters are upper-cased before KeyF sees the key, the same way as in the party and remarks
    ''' fields.
    ''' </summary>
    Private Sub TxtThrough_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtThrough.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = UCase(e.KeyChar)
        End If
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtChallanno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        TxtChallanno.SelectAll()
        TxtGrid.Visible = False
    End Sub
    Private Sub TxtChallanno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChallanno.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub TxtChallanno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChallanno.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = UCase(e.KeyChar)
        End If
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub MskChallandate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        MskChallandate.SelectAll()
        TxtGrid.Visible = False
    End Sub
    Private Sub MskChallandate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MskChallandate.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' KeyF runs first. On Enter, Sk_Fulldate is then applied to the challan date.
    ''' </summary>
    Private Sub MskChallandate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MskChallandate.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        If Asc(e.KeyChar) = 13 Then
            SK_G_Mod_Globalfunction.Sk_Fulldate(MskChallandate)
        End If
    End Sub

    ''' <summary>
    ''' TxtTot, TxtRoundedoff and TxtProdTax refuse typed characters, but they still select all text
    ''' and show their tooltip on focus.
    ''' </summary>
    Private Sub TxtTot_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot.GotFocus
        On Error Resume Next
        TxtTot.SelectAll()
        asSetTooTip(sender)
    End Sub
    Private Sub TxtTot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' Setting e.Handled discards every typed character, so the total changes only through code.
    ''' KeyF still receives the event.
    ''' </summary>
    Private Sub TxtTot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot.KeyPress
        On Error Resume Next
        e.Handled = True
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtTot_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot.LostFocus
        On Error Resume Next
        ' Val followed by this format always leaves two decimals. "12.5" becomes "12.50", and
        ' non-numeric text becomes "0.00".
        TxtTot.Text = Format(Val(TxtTot.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' The cash-discount group works as a set. TxtCashDison and TxtCashDisper trigger a gross
    ''' recalculation on every change, while TxtCashDis only reformats on leaving.
    ''' </summary>
    Private Sub TxtCashDison_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDison.GotFocus
        On Error Resume Next
        TxtCashDison.SelectAll()

        asSetTooTip(sender)
    End Sub
    Private Sub TxtCashDison_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCashDison.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
        ' Escape moves from the discount field to the remarks field, and TxtOtherAdj does the
        ' same.
        If e.KeyCode = Keys.Escape Then
            TxtRemarks.Focus()

        End If

    End Sub
    Private Sub TxtCashDison_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCashDison.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtCashDison_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDison.LostFocus
        On Error Resume Next
        TxtCashDison.Text = Format(Val(TxtCashDison.Text), "########0.00")
    End Sub
    Private Sub TxtCashDison_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDison.TextChanged
        On Error Resume Next
        ' The gross is recomputed on every text change. Reformatting on LostFocus changes the text
        ' again, so it can trigger another recalculation.
        pmsModSale.Sk_GetSaleBillGrossTOtal(Me)
    End Sub
    Private Sub TxtCashDisper_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDisper.GotFocus
        On Error Resume Next
        TxtCashDisper.SelectAll()

        asSetTooTip(sender)
    End Sub
    Private Sub TxtCashDisper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCashDisper.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub TxtCashDisper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCashDisper.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtCashDisper_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDisper.LostFocus
        On Error Resume Next
        TxtCashDisper.Text = Format(Val(TxtCashDisper.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' A change to the cash-discount percentage also recomputes the gross, as the amount field
    ''' does.
    ''' </summary>
    Private Sub TxtCashDisper_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDisper.TextChanged
        On Error Resume Next
        pmsModSale.Sk_GetSaleBillGrossTOtal(Me)
    End Sub
    Private Sub TxtCashDis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDis.GotFocus
        On Error Resume Next
        TxtCashDis.SelectAll()

        asSetTooTip(sender)
    End Sub
    Private Sub TxtCashDis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCashDis.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub TxtCashDis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCashDis.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' TxtCashDis has no TextChanged handler here, so editing it alone does not recompute the
    ''' gross.
    ''' </summary>
    Private Sub TxtCashDis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDis.LostFocus
        On Error Resume Next
        TxtCashDis.Text = Format(Val(TxtCashDis.Text), "########0.00")
    End Sub
    Private Sub TxtOtherAdj_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOtherAdj.GotFocus
        On Error Resume Next
        TxtOtherAdj.SelectAll()

        asSetTooTip(sender)
    End Sub
    Private Sub TxtOtherAdj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOtherAdj.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = Keys.Escape Then
            TxtRemarks.Focus()

        End If
    End Sub
    Private Sub TxtOtherAdj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOtherAdj.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtOtherAdj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOtherAdj.LostFocus
        On Error Resume Next
        TxtOtherAdj.Text = Format(Val(TxtOtherAdj.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' Other adjustments feed into the gross total in the same way as the cash discount.
    ''' </summary>
    Private Sub TxtOtherAdj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOtherAdj.TextChanged
        On Error Resume Next
        pmsModSale.Sk_GetSaleBillGrossTOtal(Me)
    End Sub
    Private Sub TxtRoundedoff_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundedoff.GotFocus
        On Error Resume Next
        TxtRoundedoff.SelectAll()

        asSetTooTip(sender)
    End Sub
    Private Sub TxtRoundedoff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRoundedoff.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)

    End Sub
    ''' <summary>
    ''' The rounded-off amount takes no typed characters. Its text is set only by code.
    ''' </summary>
    Private Sub TxtRoundedoff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRoundedoff.KeyPress
        On Error Resume Next
        e.Handled = True
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtRoundedoff_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundedoff.LostFocus
        On Error Resume Next
        TxtRoundedoff.Text = Format(Val(TxtRoundedoff.Text), "########0.00")
    End Sub
    Private Sub TxtGross_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGross.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' The gross field accepts typing and is reformatted to two decimals when it loses focus.
    ''' Nothing recomputes from it here.
    ''' </summary>
    Private Sub TxtGross_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGross.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtGross_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGross.LostFocus
        On Error Resume Next
        TxtGross.Text = Format(Val(TxtGross.Text), "########0.00")
    End Sub
    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus
        On Error Resume Next
        TxtRemarks.SelectAll()
        TxtGrid.Visible = False
        asSetTooTip(sender)
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
        ' From the remarks field, Escape goes to Accept when a party name is present and to Reject
        ' otherwise.
        If e.KeyCode = Keys.Escape Then
            If LTrim(RTrim(TxtPname.Text)) <> "" Then
                BtnAccept.Focus()
            Else
                BtnReject.Focus()
            End If
        End If
    End Sub
    Private Sub TxtRemarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRemarks.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = UCase(e.KeyChar)
        End If
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtProdTax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProdTax.GotFocus
        On Error Resume Next
        TxtProdTax.SelectAll()

        asSetTooTip(sender)
    End Sub
    Private Sub TxtProdTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProdTax.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub TxtProdTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdTax.KeyPress
        On Error Resume Next
        ' Product tax cannot be typed, and its value is only reformatted when the field loses
        ' focus.
        e.Handled = True
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub TxtProdTax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProdTax.LostFocus
        On Error Resume Next
        TxtProdTax.Text = Format(Val(TxtProdTax.Text), "########0.00")
    End Sub

End Class
