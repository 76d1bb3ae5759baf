' Prints or otherwise outputs documents picked by ticking rows in DataGridView1, after the user
' chooses a print type, an optional bill series and filter values through pop-up selection
' windows. printFunction joins the column-2 values of ticked rows into one comma-separated string,
' turns the print type text into an internal type code, and resolves a print record name either
' from the BillSeries table or from that code. It then passes these to pmsShowPrintDialog, which
' fills a PrintDialog form and shows it modally; the Sale EWay Bill type skips that dialog and
' goes straight to a PDF generator. The remaining handlers colour controls on focus, clear a code
' box when its name box is emptied, and empty the grid whenever the print type changes.
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps depend on each other: the selection must be non-empty before any lookup, the type
    ''' code must be set before the series lookup uses it, and the parameter table must be read
    ''' before the prefix of the first selected value can be cut. Under On Error Resume Next a
    ''' failing statement is skipped, so a failed query leaves the variables it would have set at
    ''' their earlier values and execution still reaches the dialog call.
    ''' </summary>
    Private Sub printFunction()

        On Error Resume Next
        Dim i As Object
        Dim billseries As Object, Printname As Object

        ' Collects column 2 of every ticked row, joined with commas in grid order; rows holding
        ' A001 and A002 give "A001,A002". This one string becomes the dialog's selection and also
        ' the source of the series prefix.
        Dim strSelectionParam As String = String.Empty
        Dim intSelectedInvoiceCount As Integer = 0

        ' Set before the selection check, so pms.Menu3q holds 199 even when the method leaves
        ' early with the no-selection message.
        pms.Menu3q = 199

        Dim rsSelection As New ADODB.Recordset
        Dim billValue As String

        Dim SeriesSize, validateseriessize As Object
        Dim strInvType As String, strPrintType As String, strPrint As String, strPrintHead As String
        Dim rs1 As ADODB.Recordset
        Dim isShowEachInvcPrint As Boolean

        Dim intRowCtr As Integer

        For intRowCtr = 0 To DataGridView1.Rows.Count - 1
            If Not IsNothing(DataGridView1.Rows(intRowCtr).Cells(0).Value) Then

                ' Rows whose tick cell is Nothing or an empty string are skipped; only a value
                ' that compares equal to True is counted and collected.
                If DataGridView1.Rows(intRowCtr).Cells(0).Value.ToString = "" Then Continue For

                If DataGridView1.Rows(intRowCtr).Cells(0).Value = True Then

                    ' The count is kept apart from the string because, further down, it alone
                    ' decides whether Sale prints are forced to one invoice per print.
                    intSelectedInvoiceCount = intSelectedInvoiceCount + 1

                    If strSelectionParam = "" Then
                        strSelectionParam = DataGridView1.Rows(intRowCtr).Cells(2).Value.ToString
                    Else
                        strSelectionParam &= "," & DataGridView1.Rows(intRowCtr).Cells(2).Value.ToString
                    End If
                End If
            End If
        Next

        ' An empty string means no row was ticked, so the method stops here and no dialog opens.
        If strSelectionParam = "" Then
            MsgBox("No Selection Found !", MsgBoxStyle.Information)
            Exit Sub
        End If

        strInvType = String.Empty

        ' Maps the visible type text to the internal code used by the lookups below. A text that
        ' matches none of the branches leaves strInvType empty, and the fallback chain further
        ' down then assigns no Printname.
        If cmb_PrintType.Text = "Sale" Then
            strInvType = "DISTRIBUTION"
        ElseIf cmb_PrintType.Text = "Sale EInvoice" Then
            strInvType = "EINVOICE"
        ElseIf cmb_PrintType.Text = "Sale EWay Bill" Then
            ' Sale EWay Bill is handled completely here: the selected values go to the PDF
            ' generator with "Sale", the status strip reports success only when a non-empty string
            ' comes back, and the method returns before any series or dialog work.
            Dim result As String = InvoiceTextToPdf_iTextSharp.PrintSaleEWayBillPdf(strSelectionParam, "Sale")
            If result <> "" Then tssMsg.Text = "Sale EWay Bill print generated."
            Return
        ElseIf cmb_PrintType.Text = "Transfer Out" Then
            strInvType = "TRANSFEROUT"
        ElseIf cmb_PrintType.Text = "Credit Note" Then
            strInvType = "CREDITNOTE"
        ElseIf cmb_PrintType.Text = "Return to Supplier" Then
            strInvType = "DEBITNOTE"
        ElseIf cmb_PrintType.Text = "Quotation" Then
            strInvType = "QUOTATION"
        ElseIf cmb_PrintType.Text = "Sample" Then
            strInvType = "SAMPLE"
        ElseIf cmb_PrintType.Text = "Purchase" Then
            strInvType = "PURCHASE"
        ElseIf cmb_PrintType.Text = "Transfer In" Then
            strInvType = "TRANSFERIN"
        ElseIf cmb_PrintType.Text = "Money" Then
            strInvType = "MONEYRECEIPT"
        ElseIf cmb_PrintType.Text = "Voucher" Then
            strInvType = "VOUCHER"
        ElseIf cmb_PrintType.Text = "Journal" Then
            strInvType = "JOURNAL"
        ElseIf cmb_PrintType.Text = "Packing Slip/Challan" Then
            strInvType = "PACKINGSLIP"
        ElseIf cmb_PrintType.Text = "Order In" Then
            strInvType = "SALEORDER"
        ElseIf cmb_PrintType.Text = "Company Order" Then
            strInvType = "ORDERFORM"
        ElseIf cmb_PrintType.Text = "Purchase Challan" Then
            strInvType = "CHALLAN"
        ElseIf cmb_PrintType.Text = "Replacement In" Then
            strInvType = "REPLACEIN"
        ElseIf cmb_PrintType.Text = "Replacement Out" Then
            strInvType = "REPLACEOUT"
        ElseIf cmb_PrintType.Text = "Stock Shortage" Then
            strInvType = "SHORTAGE"
        ElseIf cmb_PrintType.Text = "Stock Surplus" Then
            strInvType = "SURPLUS"
        ElseIf cmb_PrintType.Text = "Godown Breakage/Expiry" Then
            strInvType = "BREAKAGE"
        ElseIf cmb_PrintType.Text = "Multi Type Voucher" Then
            strInvType = "MJOURNAL"
        ElseIf cmb_PrintType.Text = "Stock Hold" Then
            strInvType = "HOLD"
        ElseIf cmb_PrintType.Text = "Stock Release" Then
            strInvType = "RELEASE"
        ElseIf cmb_PrintType.Text = "Godown Transfer" Then
            strInvType = "GODOWNTRANSFER"
        ElseIf cmb_PrintType.Text = "Lorry Entry" Then
            strInvType = "LRDISPATCH"
        End If

        ' A series typed in the box takes the print record name from BillSeries. Only six type
        ' codes get a billtype: Sale looks up SALE and Credit Note looks up CDT, for example,
        ' while every other type searches with an empty billtype. If no row matches, Printname is
        ' left unset.
        billseries = LTrim(cmb_series.Text)
        If billseries <> "" Then
            Dim strSaleType As String = String.Empty

            If strInvType = "DISTRIBUTION" Then
                strSaleType = "SALE"
            ElseIf strInvType = "TRANSFEROUT" Then
                strSaleType = "TOUT"
            ElseIf strInvType = "SAMPLE" Then
                strSaleType = "SAMPLE"
            ElseIf strInvType = "QUOTATION" Then
                strSaleType = "QUOTATION"
            ElseIf strInvType = "CREDITNOTE" Then
                strSaleType = "CDT"
            ElseIf strInvType = "DEBITNOTE" Then
                strSaleType = "DBT"
            End If

            Dim rssear As New ADODB.Recordset
            rssear.Open("Select billseries.* from billseries where seriesname='" & Replace(billseries, "'", "''") & "' and billtype = '" & strSaleType & "' ", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ' RecordCount can be trusted here because the recordset was opened with a static
            ' cursor; only the first matching row's PrintRecordName is used.
            If rssear.RecordCount > 0 Then
                rssear.MoveFirst()
                Printname = rssear.Fields("PrintRecordName").Value
            End If

        Else
            ' Without a series, the print record name is simply the internal type code itself, so
            ' Transfer Out gives TRANSFEROUT.
            If strInvType = "DISTRIBUTION" Then
                Printname = "DISTRIBUTION"
            ElseIf strInvType = "EINVOICE" Then
                Printname = "EINVOICE"
            ElseIf strInvType = "TRANSFEROUT" Then
                Printname = "TRANSFEROUT"
            ElseIf strInvType = "CREDITNOTE" Then
                Printname = "CREDITNOTE"
            ElseIf strInvType = "DEBITNOTE" Then
                Printname = "DEBITNOTE"
            ElseIf strInvType = "QUOTATION" Then
                Printname = "QUOTATION"
            ElseIf strInvType = "SAMPLE" Then
                Printname = "SAMPLE"
            ElseIf strInvType = "PURCHASE" Then
                Printname = "PURCHASE"
            ElseIf strInvType = "TRANSFERIN" Then
                Printname = "TRANSFERIN"
            ElseIf strInvType = "MONEYRECEIPT" Then
                Printname = "MONEYRECEIPT"
            ElseIf strInvType = "VOUCHER" Then
                Printname = "VOUCHER"
            ElseIf strInvType = "JOURNAL" Then
                Printname = "JOURNAL"
            ElseIf strInvType = "PACKINGSLIP" Then
                Printname = "PACKINGSLIP"
            ElseIf strInvType = "SALEORDER" Then
                Printname = "SALEORDER"
            ElseIf strInvType = "ORDERFORM" Then
                Printname = "ORDERFORM"
            ElseIf strInvType = "CHALLAN" Then
                Printname = "CHALLAN"
            ElseIf strInvType = "REPLACEIN" Then
                Printname = "REPLACEIN"
            ElseIf strInvType = "REPLACEOUT" Then
                Printname = "REPLACEOUT"
            ElseIf strInvType = "SHORTAGE" Then
                Printname = "SHORTAGE"
            ElseIf strInvType = "SURPLUS" Then
                Printname = "SURPLUS"
            ElseIf strInvType = "BREAKAGE" Then
                Printname = "BREAKAGE"
            ElseIf strInvType = "MJOURNAL" Then
                Printname = "MJOURNAL"
            ElseIf cmb_PrintType.Text = "Stock Hold" Then
                Printname = "HOLD"
            ElseIf strInvType = "RELEASE" Then
                Printname = "RELEASE"
            ElseIf strInvType = "GODOWNTRANSFER" Then
                Printname = "GODOWNTRANSFER"
            ElseIf strInvType = "LRDISPATCH" Then
                Printname = "LRDISPATCH"
            End If
        End If

        billValue = ""
        strPrint = ""
        strPrintHead = ""
        strPrintType = ""

        ' i holds the whole comma-joined string, not a single value.
        i = strSelectionParam

        rs1 = New ADODB.Recordset
        ' BillSeriesSize is read from the first row of the parameter table.
        rs1.Open("select * from parameter", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        SeriesSize = rs1.Fields("BillSeriesSize").Value
        ' Takes the first SeriesSize - 1 characters of the selection as a series name. With
        ' BillSeriesSize 4 and the selection "ABC0012,ABC0013" this gives "ABC". Only the first
        ' selected value is examined, so the series found there governs the whole batch.
        validateseriessize = Mid(i, 1, SeriesSize - 1)

        ' This second lookup matches on series name alone, with no billtype, and when it finds a
        ' row its result replaces whatever the typed series produced.
        rsSelection.Open("select * from BillSeries where SeriesName='" & Replace(validateseriessize, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' When the prefix names a series, its trimmed upper-case PrintRecordName becomes the
        ' record name and PrintRecordNameWin, if non-empty, becomes the print value; otherwise
        ' strPrint stays empty. In both cases the heading is the type code.
        If rsSelection.RecordCount > 0 Then
            billValue = LTrim(RTrim(UCase(rsSelection.Fields("PrintRecordName").Value)))
            If rsSelection.Fields("PrintRecordNameWin").Value <> "" Then strPrint = rsSelection.Fields("PrintRecordNameWin").Value
            strPrintHead = strInvType

        Else
            ' No series matches the prefix, so the name resolved earlier (from the typed series or
            ' from the type code) is used, and the type code serves as both the print value and
            ' the heading.
            billValue = Printname
            strPrint = strInvType
            strPrintHead = strInvType
        End If

        isShowEachInvcPrint = cbOneInvoicePerPrint.Checked
        ' Several ticked Sale rows force one invoice per print whatever the checkbox says; a
        ' single Sale, or any other type, follows the checkbox. The text comparison ignores case
        ' and surrounding spaces.
        If intSelectedInvoiceCount > 1 AndAlso String.Equals(cmb_PrintType.Text.Trim, "Sale", StringComparison.OrdinalIgnoreCase) Then isShowEachInvcPrint = True
        pmsShowPrintDialog(billValue, strPrint, strPrintHead, strSelectionParam, isShowEachInvcPrint)

    End Sub

    ''' <summary>
    ''' Builds a new PrintDialog form and fills it before showing it. Frame8 is made visible, Combo1
    ''' gets the record name, Option14's Tag gets the print value, the form's Tag gets the heading,
    ''' Text5 gets the comma-separated selection, and EachInvoicePerPrint gets the per-invoice flag.
    ''' </summary>
    Public Sub pmsShowPrintDialog(Combo1Text As String, Option14Tag As String, PrintDialogTag As String, Text5Text As String, Optional eachInvoicePerPrint As Boolean = False)
        On Error Resume Next
        Dim frm As New PrintDialog()
        frm.Frame8.Visible = True
        frm.Combo1.Text = Combo1Text
        frm.Option14.Tag = Option14Tag
        frm.Tag = PrintDialogTag
        frm.Text5.Text = Text5Text
        frm.EachInvoicePerPrint = eachInvoicePerPrint

        ' ShowDialog blocks, so the caller resumes only after the dialog closes.
        frm.ShowDialog()
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim senderGrid = DirectCast(sender, DataGridView)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
           TypeOf DataGridView1(e.ColumnIndex, e.RowIndex) Is DataGridViewButtonCell Then

            Dim i = 0

        End If
    End Sub
    ''' <summary>
    ''' Each command button turns red while it holds focus and returns to its own resting colour
    ''' when it loses focus: GreenYellow for Command1, Lime for Command3 and White for Command2.
    ''' </summary>
    Private Sub Command1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.GotFocus
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.LostFocus
        Command1.BackColor = System.Drawing.Color.GreenYellow
    End Sub
    Private Sub Command3_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.GotFocus
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.LostFocus
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command2_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.GotFocus
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.LostFocus
        Command2.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Emptying cmb_hqtr also clears cmb_hqtrno, so a stale code is not left paired with a blank
    ''' name; the series and salesman boxes below follow the same rule.
    ''' </summary>
    Private Sub cmb_hqtr_TextChanged(sender As Object, e As EventArgs) Handles cmb_hqtr.TextChanged
        If cmb_hqtr.Text.Trim = "" Then
            cmb_hqtrno.Text = ""
        End If
    End Sub

    Private Sub cmb_series_TextChanged(sender As Object, e As EventArgs) Handles cmb_series.TextChanged
        If cmb_series.Text.Trim = "" Then
            cmb_seriesno.Text = ""
        End If
    End Sub

    Private Sub cmb_salesman_TextChanged(sender As Object, e As EventArgs) Handles cmb_salesman.TextChanged
        If cmb_salesman.Text.Trim = "" Then
            cmb_salesmanno.Text = ""
        End If
    End Sub

    Private Sub cmb_PrintType_TextChanged(sender As Object, e As EventArgs) Handles cmb_PrintType.TextChanged
        ' Reset the DataGridView when the print type changes
        On Error Resume Next
        ' DataSource is released before Rows.Clear because clearing the rows of a data-bound
        ' DataGridView raises an error. Rows left over from another print type would otherwise
        ' feed their column-2 values into the next print.
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.Rows.Clear()
    End Sub

    Private Sub cmb_PrintType_LostFocus(sender As Object, e As EventArgs) Handles cmb_PrintType.LostFocus
        On Error Resume Next
        cmb_PrintType.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Selecting all the text on entry lets typing replace the old value. The Lime background marks
    ''' the active box, and LostFocus sets it back to White.
    ''' </summary>
    Private Sub cmb_PrintType_GotFocus(sender As Object, e As EventArgs) Handles cmb_PrintType.GotFocus
        On Error Resume Next
        cmb_PrintType.SelectAll()
        cmb_PrintType.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub cmb_salesman_LostFocus(sender As Object, e As EventArgs) Handles cmb_salesman.LostFocus
        On Error Resume Next
        cmb_salesman.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub cmb_salesman_GotFocus(sender As Object, e As EventArgs) Handles cmb_salesman.GotFocus
        On Error Resume Next
        cmb_salesman.SelectAll()
        cmb_salesman.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The party list opens only when the box is empty, so double-clicking a filled box keeps its
    ''' value. The query lists parties with account type 30 whose StaffPerson is 2 or 0, sorted by
    ''' name.
    ''' </summary>
    Private Sub cmb_salesman_DoubleClick(sender As Object, e As EventArgs) Handles cmb_salesman.DoubleClick
        On Error Resume Next
        Dim strFind As String = String.Empty
        If cmb_salesman.Text = "" Then
            strFind = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 30 And (StaffPerson=2 Or StaffPerson=0) order By PNAME"
            Sk_MultiColSelectionWindow(cmb_salesman, strFind, pms.G_Con, cmb_hqtr, Nothing, Nothing, Nothing, 1, 0, Nothing, "LIST OF PARTY", 0, 1, strFind, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' SK_Strvalidate is then called with the name box, cmb_salesmanno, and the party
            ' table's pcode and pname columns.
            Call SK_Strvalidate(cmb_salesman, cmb_salesmanno, "pcode", "pname", "party", pms.G_Con, "")
        End If
    End Sub

    ''' <summary>
    ''' The offered type list depends on which output option is checked, tested in the order shown,
    ''' so the first checked option wins. The Printbtn list holds exactly the 27 texts that
    ''' printFunction maps, and rbEWay and rbEInv offer the same three types.
    ''' </summary>
    Private Sub cmb_PrintType_DoubleClick(sender As Object, e As EventArgs) Handles cmb_PrintType.DoubleClick
        On Error Resume Next
        Dim PrintTypeList As String = String.Empty
        Dim norefno, id, select1 As Object
        Dim Print, SMS, Mail, CSVFile, XmlFile, GodownCsv As Object
        norefno = Printbtn
        id = rbSMS
        select1 = rbMail
        Print = rbCSVFile
        SMS = rbXmlFile
        Mail = rbGodownCsv
        CSVFile = rbEWay
        XmlFile = rbMailCSV
        GodownCsv = rbCsv

        If Printbtn.Checked = True Then
            PrintTypeList = "Sale,Sale EInvoice,Sale EWay Bill,Packing Slip/Challan,Order In,Sample,Money,Purchase,Purchase Challan,Company Order,Credit Note,Transfer In,Transfer Out,Replacement In,Replacement Out,Stock Shortage,Stock Surplus,Godown Breakage/Expiry,Godown Transfer,Quotation,Stock Hold,Stock Release,Return to Supplier,Voucher,Journal,Multi Type Voucher,Lorry Entry"
        ElseIf rbSMS.Checked = True Then
            PrintTypeList = "Sale,Money,Credit Note,Transfer Out,Quotation,Voucher"
        ElseIf rbMail.Checked = True Then
            PrintTypeList = "Sale,Money"
        ElseIf rbCSVFile.Checked = True Then
            PrintTypeList = "Product,Sale,Sale with Product,Purchase,Credit Note,Debit Note,Money Receipt,Payment Voucher,Journal,Account Ledger,Default Account"
        ElseIf rbCsv.Checked = True Then
            PrintTypeList = "Godown Transfer,Purchase Order,Sale"
        ElseIf rbEWay.Checked = True Then
            PrintTypeList = "Sale,Credit Note,Debit Note"
        ElseIf rbEInv.Checked = True Then
            PrintTypeList = "Sale,Credit Note,Debit Note"
        End If

        ' The list is passed as one comma-separated string; if a choice changes cmb_PrintType's
        ' text, its TextChanged handler empties the grid.
        Sk_SelectionwindowTx(cmb_PrintType, PrintTypeList, "LIST OF INV.TYPE", Text3)

    End Sub

    ''' <summary>
    ''' Unlike the other pickers, the company list opens even when the box already holds text. It
    ''' lists parties with account type 2, and no code box is updated afterwards.
    ''' </summary>
    Private Sub txt_company_DoubleClick(sender As Object, e As EventArgs) Handles txt_company.DoubleClick
        On Error Resume Next
        Dim strFind As String = String.Empty
        strFind = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 2 order By PNAME"
        Sk_MultiColSelectionWindow(txt_company, strFind, pms.G_Con, cmb_hqtr, Nothing, Nothing, Nothing, 1, 0, Nothing, "LIST OF PARTY", 0, 1, strFind, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
    End Sub

    ''' <summary>
    ''' The district list opens only when the box is empty and is sorted by district name;
    ''' SK_Strvalidate is then called with cmb_hqtrno and the district table's districtno and
    ''' districtname, in the same way as the salesman picker.
    ''' </summary>
    Private Sub cmb_hqtr_DoubleClick(sender As Object, e As EventArgs) Handles cmb_hqtr.DoubleClick
        On Error Resume Next
        Dim strFind As String = String.Empty
        If cmb_hqtr.Text = "" Then
            strFind = "SELECT districtno,districtname FROM district  order By districtname"
            Sk_MultiColSelectionWindow(cmb_hqtr, strFind, pms.G_Con, cmb_series, Nothing, Nothing, Nothing, 1, 0, Nothing, "LIST OF Hqtr", 0, 1, strFind, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Call SK_Strvalidate(cmb_hqtr, cmb_hqtrno, "districtno", "districtname", "district", pms.G_Con, "")
        End If
    End Sub
End Class
