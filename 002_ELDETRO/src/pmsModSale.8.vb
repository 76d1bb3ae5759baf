' Loads a saved sale invoice, chosen by the number in the form's Txtno box, back into a sale entry
' form so it can be modified or deleted. The one routine first clears the header boxes and the
' grid. It then reads the Sale header, joined to the customer and salesman names, and the
' Saledetail lines, joined to product names. It fills the grid and the header boxes from these,
' and ends by setting the Accept or Modify caption, the timer and the Delete button according to
' whether any detail lines were found.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient


Imports System.Security.Cryptography
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports System
Imports System.Runtime.InteropServices
Imports DatenrV2.CardLedgerDetailsGST
Imports PmsGstValidationDll
Imports DatenrV2.sendsmsnew
Partial Module pmsModSale

    ''' <summary>
    ''' FRM is late-bound under Option Strict Off, so every control it names is resolved at run time
    ''' and must exist on the form passed in.
    ''' </summary>
    Public Sub Sk_GetSaleSnoGridDelete(ByVal FRM As Object)
        ' Any failing statement is skipped and the next one runs. For example, assigning a DBNull
        ' column such as mobileno to a Text property fails, and that box keeps the empty value set
        ' just above.
        On Error Resume Next

        With FRM
            Dim stt As String = .BtnAccept.Text
            ' The caption is only provisional while loading; the final Accept or Modify caption is
            ' chosen at the end of the routine.
            .BtnAccept.Text = "&Modify"
            .CheckBox1.Checked = False
            ' CheckBox3 is cleared again as the last step, so it is checked only while this load
            ' is running.
            .CheckBox3.Checked = True
            .TxtPcode.Text = ""
            .TxtPname.Text = ""
            .TxtThrough.Text = ""
            .TxtChallanno.Text = ""
            .LblIItems.Text = 0
            .TxtTot.Text = ""
            .TxtProdTax.Text = ""
            .TxtProdDis.Text = ""
            .TxtCashDison.Text = ""
            .TxtCashDisper.Text = ""
            .TxtCashDis.Text = ""
            .TxtOtherAdj.Text = ""
            .TxtRoundedoff.Text = ""
            .TxtGross.Text = ""
            .TxtRemarks.Text = ""
            .textbox3.text = ""
            .txtcity.text = ""
            .txtmobileno.text = ""
            ' The mask is removed before the text is emptied and then put back, so the box does
            ' not keep the old digits between the mask literals.
            .MskChallandate.Mask = ""
            .MskChallandate.Text = ""
            .MskChallandate.Mask = "##/##/####"
            .txtTime.mask = ""
            .txtTime.text = ""
            .txtTime.Mask = "##:## ??"
            .txtSaleManCode.Text = "0"
            .txtSalesManName.Text = ""

            ' The grid is unbound before its rows are cleared because a DataGridView cannot clear
            ' or add rows by hand while it has a DataSource; the loop below adds rows one at a
            ' time.
            .dg.DataSource = Nothing
            .dg.Rows.Clear()
            Dim Mqrystr As String = ""
            Dim RS As DataTable = New DataTable
            Dim RS1 As DataTable = New DataTable

            RS = New DataTable
            Mqrystr = ""
            'looking for SNo into data 
            Dim MRecordFound As Boolean = False
            Dim RecordFound As Boolean = False
            ' Both joins are LEFT, so the header is still returned when the customer or the
            ' salesman code has no Party row. The second Party alias supplies the salesman name
            ' from salespersonno, and doubling quotes keeps an invoice number containing ' inside
            ' the string literal.
            Mqrystr = "Select Sale.*,Party.pname As Supplier,smParty.pname as SalesMan From ((Sale LEFT JOIN Party On Sale.Pcode = Party.Pcode )  left join party smParty on sale.salespersonno=smParty.pcode) " _
                    & " Where Sale.Invno = '" & Replace(CStr(.Txtno.Text), "'", "''") & "'"
            RS = pmsCommon.pmsReturnDataTable(Mqrystr)
            If RS.Rows.Count > 0 Then
                RecordFound = True
            End If

            If RecordFound = True Then

                ' The INNER JOIN leaves out any detail line whose Pno1 has no Product row, and
                ' lines come back sorted by product name.
                Mqrystr = "Select Saledetail.*,Product.Pname As Product  From Saledetail INNER JOIN Product On Saledetail.Pno1 = Product.Pno1 " _
                         & " Where Saledetail.Invno = '" & Replace(CStr(.Txtno.Text), "'", "''") & "' Order By Product.Pname"
                RS1 = pmsCommon.pmsReturnDataTable(Mqrystr)
                Dim Qty As Double = 0
                Dim PPrice As Double = 0

                Dim i As Integer
                ' The grid was emptied above, so grid row i lines up with detail row i. Column 2
                ' is not filled, and the discount value goes into both column 10 and column 14.
                For i = 0 To RS1.Rows.Count - 1
                    MRecordFound = True
                    .dg.Rows.Add()
                    .dg.Rows(i).Cells(0).Value = RS1.Rows(i).Item("Product")
                    .dg.Rows(i).Cells(1).Value = RS1.Rows(i).Item("Batchno")
                    .dg.Rows(i).Cells(3).Value = RS1.Rows(i).Item("Expdate")
                    .dg.Rows(i).Cells(4).Value = RS1.Rows(i).Item("Mrp")
                    .dg.Rows(i).Cells(5).Value = RS1.Rows(i).Item("orgrate")
                    .dg.Rows(i).Cells(6).Value = RS1.Rows(i).Item("rate")
                    .dg.Rows(i).Cells(8).Value = RS1.Rows(i).Item("freequantity")
                    .dg.Rows(i).Cells(9).Value = RS1.Rows(i).Item("discountper")
                    .dg.Rows(i).Cells(11).Value = RS1.Rows(i).Item("Taxper")
                    .dg.Rows(i).Cells(12).Value = RS1.Rows(i).Item("godownname")
                    .dg.Rows(i).Cells(13).Value = RS1.Rows(i).Item("Amount")
                    .dg.Rows(i).Cells(10).Value = RS1.Rows(i).Item("discount")
                    .dg.Rows(i).Cells(14).Value = RS1.Rows(i).Item("discount")
                    .dg.Rows(i).Cells(15).Value = RS1.Rows(i).Item("tax")
                    .dg.Rows(i).Cells(16).Value = RS1.Rows(i).Item("NetRate")
                    .dg.Rows(i).Cells(17).Value = RS1.Rows(i).Item("NetAmount")
                    .dg.Rows(i).Cells(18).Value = RS1.Rows(i).Item("pno1")
                    .dg.Rows(i).Cells(19).Value = RS1.Rows(i).Item("productpos")
                    .dg.Rows(i).Cells(7).Value = RS1.Rows(i).Item("quantity")
                Next
                RS1.Dispose()

                If RS.Rows.Count > 0 Then
                    RecordFound = True
                    .Mskdate.Text = Format(RS.Rows(0).Item("Invdate"), "dd/MM/yyyy")
                    If IsDBNull(RS.Rows(0).Item("Invtime")) = True Then
                        .txtTime.Text = ""
                    Else
                        ' The 12-hour "hh:mm tt" form matches the "##:## ??" mask, for example
                        ' "03:45 PM".
                        .txtTime.Text = Format(RS.Rows(0).Item("Invtime"), "hh:mm tt")
                    End If
                    .TxtPcode.Text = RS.Rows(0).Item("Pcode")
                    .TxtPname.Text = RS.Rows(0).Item("Supplier")
                    .txtMobileNo.Text = RS.Rows(0).Item("mobileno")
                    .txtCity.Text = RS.Rows(0).Item("address2")
                    .textbox3.Text = RS.Rows(0).Item("address1")

                    .TxtThrough.Text = RS.Rows(0).Item("transport")
                    .TxtChallanno.Text = RS.Rows(0).Item("challanno")
                    If Not IsDBNull(RS.Rows(0).Item("challandate")) Then
                        .MskChallandate.Text = Format(RS.Rows(0).Item("challandate"), "dd/MM/yyyy")
                    Else
                        ' A null challan date is shown as the empty mask pattern rather than left
                        ' blank.
                        .MskChallandate.Text = "  /  /    "
                    End If
                    .LblIItems.Text = RS.Rows(0).Item("noitem")
                    ' "########0.00" keeps at least one whole digit and exactly two decimals, so
                    ' 1234.5 shows as "1234.50" and 0 shows as "0.00".
                    .TxtTot.Text = Format(RS.Rows(0).Item("total"), "########0.00")
                    .TxtProdTax.Text = Format(RS.Rows(0).Item("prodwisetax"), "########0.00")
                    .TxtProdDis.Text = Format(RS.Rows(0).Item("prodwisediscount"), "########0.00")
                    .TxtCashDison.Text = Format(RS.Rows(0).Item("cashdiscounton"), "########0.00")
                    .TxtCashDisper.Text = Format(RS.Rows(0).Item("cashdiscountper"), "########0.00")
                    .TxtCashDis.Text = Format(RS.Rows(0).Item("cashdiscount"), "########0.00")
                    .TxtOtherAdj.Text = Format(RS.Rows(0).Item("otheradj"), "########0.00")
                    .TxtRoundedoff.Text = Format(RS.Rows(0).Item("roundedoff"), "########0.00")
                    .TxtGross.Text = Format(RS.Rows(0).Item("gross"), "########0.00")
                    .TxtRemarks.Text = RS.Rows(0).Item("remarks")
                    ' An INVOICETYPE of 2 selects the second list entry; every other value selects
                    ' the first.
                    If RS.Rows(0).Item("INVOICETYPE") = 2 Then
                        .cmbInvoiceType.selectedindex = 1
                    Else
                        .cmbInvoiceType.selectedindex = 0
                    End If
                    ' A null or empty salesman name resets the code to "0", the same default the
                    ' clearing step uses.
                    If IsDBNull(RS.Rows(0).Item("SalesMan")) Then
                        .txtSalesManName.text = ""
                        .txtSaleManCode.text = "0"
                    Else
                        If RS.Rows(0).Item("SalesMan") = "" Then
                            .txtSalesManName.text = ""
                            .txtSaleManCode.text = "0"
                        Else
                            .txtSalesManName.text = RS.Rows(0).Item("SalesMan")
                            .txtSaleManCode.text = RS.Rows(0).Item("salespersonno")
                        End If
                    End If

                    .txtSalesManName.text = IIf(IsDBNull(RS.Rows(0).Item("SalesMan")) = True, "", RS.Rows(0).Item("SalesMan"))

                    ' MRecordFound is set only inside the detail loop. A header with no lines is
                    ' therefore handled like a new entry: Accept caption, timer on and Delete
                    ' disabled.
                    If MRecordFound = True Then
                        .BtnAccept.Text = "&Modify"
                        .timer1.Enabled = False
                        .BtnDelete.Enabled = True
                    Else

                        .timer1.Enabled = True
                        .BtnAccept.Text = "&Accept"
                        .BtnDelete.Enabled = False
                    End If
                Else
                    .timer1.Enabled = True
                    .BtnAccept.Text = "&Accept"
                End If
            Else
                ' No invoice matches the number, so the cleared form stays in Accept mode with
                ' Delete disabled.
                .timer1.Enabled = True
                .BtnAccept.Text = "&Accept"
                .BtnDelete.Enabled = False
            End If
            RS.Dispose()
            .CheckBox3.Checked = False

        End With
    End Sub


End Module
