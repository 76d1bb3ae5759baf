' Fills the order grid (MSHFlexGrid1) on an SK_FrmOrder from product records read through the DAO
' database db, one row per qualifying product. The first routine carries forward what a
' salesperson received through company orders but has not yet sold on the effective date. The
' second proposes quantities that bring stock up to each product's maximum once it has fallen to
' its minimum. Both filter products by the company number in Text6, take the rate column chosen by
' Option4 to Option8, and append and style a row the same way. They then hand that row to
' in_FrmOrderPmsCalcs and PurOrderCal.
#Region "Namespaces"
Option Strict Off
Option Explicit On

Imports PMSWNET.PMSCOMMON
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports PMSWNET.PmsRm_dbKey
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports MSHierarchicalFlexGridLib
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Word = Microsoft.Office.Interop.Word
Imports PMSWNET.PMSCOMMON.WNETAppIntegration
Imports CrystalDecisions.Shared
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.DataGridView
Imports System.Security
Imports System.Reflection
Imports Microsoft.VisualBasic.PMSWNET
Imports DateFormatDll


#End Region

Partial Module Sk_ModOrder
    ''' <summary>
    ''' Adds a row for each product whose company-order quantity for the salesperson in txtSPNo
    ''' exceeds what was sold to that salesperson in the date range. The row's quantity is the
    ''' difference. Text8 counts the rows added, Text10 keeps the running value, and Text12 mirrors
    ''' Text10.
    ''' </summary>
    Public Sub ProductChallanClosing_SKFrmOrder(frm As SK_FrmOrder)

        ' With On Error Resume Next, a failing statement such as a bad field name or a missing
        ' recordset is skipped and the product loop carries on instead of aborting.
        On Error Resume Next

        Dim newvardis As Double

        Dim tempstr As String = String.Empty
        Dim Recordset As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim varrSal As Double
        Dim varrRep As Double
        Dim Recordset1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim newvarrSal As Double
        Dim newvarrRep As Double
        Dim Recordset2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim varpno1 As Integer
        Dim varbal As Integer
        Dim varbal1 As Integer
        Dim varlanidno As Integer
        Dim newdis As Double
        Dim recproduct As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim newcomp As Integer

        Dim varrow As Integer
        Dim newvarrow As Short

        Dim plusbal As Integer
        Dim plusbal1 As Integer

        Dim chlno As String = String.Empty
        pms.Mytable3.Index = "party1"
        ' The summary boxes are reset first, so the Val additions made after each row start from
        ' zero ("0.00") and not from an earlier run's totals.
        frm.Text8.Text = ""
        frm.Text9.Text = ""
        frm.Text11.Text = ""
        frm.Text12.Text = ""
        frm.Text10.Text = "0.00"
        frm.Text12.Text = "0.00"


        ' Nothing is queried or added to the grid until an effective date is present.
        If IsMaskDateBlank(frm.MaskEdBox1) = True Then
            MsgBox("Please Enter The Effective Date")
            frm.MaskEdBox1.Focus()
            Exit Sub

        End If
        ' txtSalesPer only has to be non-empty for the run to continue; the salesperson number
        ' used in the queries is taken from Val(txtSPNo).
        chlno = frm.txtSalesPer.Text
        If chlno = "" Then
            Exit Sub
        End If

        Dim newvarchlno As Double
        Dim varcomp As Integer
        Dim vardcomp As Integer
        newvarchlno = Val(frm.txtSPNo.Text)
        ' cdt1 is set equal to cdt2, so the "between" ranges below cover a single day. The Mid
        ' slices on the queries assume the dd/MM/yyyy text form built here.
        cdt2 = CDate(Format(CDate(frm.MaskEdBox1.Text), "dd/MM/yyyy"))

        cdt1 = cdt2
        ' A blank Text6 means every product is scanned; otherwise only products of that company
        ' number are scanned, both sorted by pname.
        If frm.Text6.Text <> "" Then
            varcomp = Val(frm.Text6.Text)
            recproduct = db.OpenRecordset("Select product.* from product where company=" & LTrim(RTrim(Str(varcomp))) & " order by pname")
            If recproduct.RecordCount > 0 Then
                recproduct.MoveFirst()
            End If
        Else
            varcomp = 0
            recproduct = db.OpenRecordset("Select product.* from product order by pname")
            If recproduct.RecordCount > 0 Then
                recproduct.MoveFirst()
            End If
        End If
        newcomp = 1

        ' One pass per product; recproduct.MoveNext at the bottom advances the loop whether or not
        ' a row was added.
        Do While recproduct.EOF <> True
            varpno1 = recproduct.Fields("pno1").Value


            ' Totals quantity plus free from company-order lines for this product whose order
            ' falls in the range for this salesperson. The dd/MM/yyyy text is re-sliced into an
            ' Access #MM-dd-yyyy# literal: characters 4-5 give the month, 1-2 the day and 7-10 the
            ' year.
            Recordset = db.OpenRecordset("Select sum(quantity+free) As qwe1 from companyorderdetail where ((sno In (Select companyorder.sno from companyorder where (Date between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# And #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# And salespersonno =" & LTrim(RTrim(Str(newvarchlno))) & "))) And (pno1=" & LTrim(RTrim(Str(varpno1))) & "))")
            varrSal = 0
            varbal = 0

            ' SUM over no matching rows returns Null, so a product never ordered keeps varrSal at
            ' 0.
            If Not IsDBNull(Recordset.Fields("qwe1").Value) Then
                varrSal = Recordset.Fields("qwe1").Value
            End If
            ' Same range and salesperson filter on sales, but counts quantity, free quantity and
            ' replacement quantity as issued.
            Recordset1 = db.OpenRecordset("Select sum(quantity+freequantity+repqty) As qwe2 from saledetail where ((invno In (Select sale.invno from sale where (invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# And #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# And salespersonno =" & LTrim(RTrim(Str(newvarchlno))) & "))) And (pno1=" & LTrim(RTrim(Str(varpno1))) & "))")
            newvarrSal = 0
            If Not IsDBNull(Recordset1.Fields("qwe2").Value) Then
                newvarrSal = Recordset1.Fields("qwe2").Value
            End If

            ' varbal is an Integer, so the Double difference is rounded with VB's
            ' round-half-to-even rule. For example, 10 ordered and 7 sold gives 3, and a
            ' difference of 2.5 gives 2.
            varbal = varrSal - newvarrSal
            ' Products sold in full or oversold produce no row.
            If varbal > 0 Then

                ' Mytable8 supplies the name, pack, tax and company for the row. The Seek uses
                ' whatever index Mytable8 currently has, and a product it cannot find is skipped.
                pms.Mytable8.Seek("=", varpno1)
                If Not pms.Mytable8.NoMatch = True Then

                    ' Stock rows come back ordered by pno2, and the rate is read from the first
                    ' one.
                    Recordset2 = db.OpenRecordset("Select stock.* from stock WHERE pno1=" & LTrim(RTrim(Str(varpno1))) & " order by pno2 asc")
                    ' Exactly one option is expected to be checked. It names the stock column that
                    ' supplies the rate.
                    If frm.Option4.Checked = True Then
                        tempstr = "purchaserate"
                    ElseIf frm.Option5.Checked = True Then
                        tempstr = "salerate"

                    ElseIf frm.Option6.Checked = True Then
                        tempstr = "mrp"
                    ElseIf frm.Option7.Checked = True Then
                        tempstr = "instrate"
                    ElseIf frm.Option8.Checked = True Then
                        tempstr = "traderate"

                    End If

                    newdis = Val(Recordset2.Fields(tempstr).Value)
                    If frm.Option4.Checked = True Then
                        ' For purchase rate, dmGetLatestPurRateForProduct is asked for the latest
                        ' purchase rate, with the stock table's rate passed in as the second
                        ' argument.
                        newdis = dmGetLatestPurRateForProduct(varpno1, newdis)
                    End If

                    newvardis = 0

                    ' Row value is balance times rate; for example, 3 units at 12.50 give 37.50.
                    ' That value goes to column 18 and into Text10.
                    newvardis = ((varbal)) * newdis

                    With frm
                        ' The new row's index equals the old row count, so the row is appended at
                        ' the end. FixedRows is set to 0 while cells are written and set back to 1
                        ' after PurOrderCal.
                        newvarrow = .MSHFlexGrid1.Rows
                        .MSHFlexGrid1.Rows = newvarrow + 1
                        .MSHFlexGrid1.FixedRows = 0
                        ' Column layout: 0 is the name, 15 is "pack1 X pack2", 4 is quantity, 5 is
                        ' free quantity (0 here), 16 is rate, 18 is value, 19 is purchase tax and
                        ' 24 is the company.
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 0, pms.Mytable8.Fields("pname").Value)

                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 15, pms.Mytable8.Fields("pack1").Value.ToString().Trim() & " X " & pms.Mytable8.Fields("pack2").Value.ToString().Trim())
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 4, LTrim(RTrim(Str(varbal))))
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 5, (0))
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 16, DecimalUpto24Num(newdis))

                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 18, Format(Val(newvardis), "########0.00"))

                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 19, pms.Mytable8.Fields("PURCHASETAX").Value)


                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 24, pms.Mytable8.Fields("company").Value)
                        ' in_FrmOrderPmsCalcs runs for this row once the rate, value, tax and
                        ' company cells are in place, and before the zero and marker columns are
                        ' filled.
                        in_FrmOrderPmsCalcs(newvarrow, frm)

                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 29, "0")
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 30, "0")
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 31, "0")
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 32, "0")
                        ' Column 33 marks the row's origin as "By Sale". The product number is
                        ' kept both in RowData and in column 34.
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 33, "By Sale")
                        .MSHFlexGrid1.set_RowData(newvarrow, pms.Mytable8.Fields("pno1").Value.ToString().Trim())
                        .MSHFlexGrid1.set_TextMatrix(newvarrow, 34, pms.Mytable8.Fields("pno1").Value.ToString().Trim)

                        ' PurOrderCal is given the default form instance My.Forms.SK_FrmOrder for
                        ' both form arguments, not the frm parameter.
                        PurOrderCal(My.Forms.SK_FrmOrder, Val(newvarrow), My.Forms.SK_FrmOrder)
                        .MSHFlexGrid1.FixedRows = 1
                        ' With flexFillRepeat, each Cell property set below applies to the whole
                        ' selected range. That range is rows 1 to the last row, one column at a
                        ' time (7, 9, 11, 13), and each cell gets Image1's picture and the
                        ' fixed-row back colour.
                        If .MSHFlexGrid1.Rows > 1 Then
                            .MSHFlexGrid1.FixedRows = 1
                            .MSHFlexGrid1.FillStyle = FillStyleSettings.flexFillRepeat
                            .MSHFlexGrid1.Row = 1
                            .MSHFlexGrid1.Col = 7
                            .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                            .MSHFlexGrid1.ColSel = 7
                            .MSHFlexGrid1.CellPicture = .Image1.Image
                            .MSHFlexGrid1.CellPictureAlignment = (4)
                            .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                            .MSHFlexGrid1.Row = 1
                            .MSHFlexGrid1.Col = 9
                            .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                            .MSHFlexGrid1.ColSel = 9
                            .MSHFlexGrid1.CellPicture = .Image1.Image
                            .MSHFlexGrid1.CellPictureAlignment = (4)
                            .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                            .MSHFlexGrid1.Row = 1
                            .MSHFlexGrid1.Col = 11
                            .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                            .MSHFlexGrid1.ColSel = 11
                            .MSHFlexGrid1.CellPicture = .Image1.Image
                            .MSHFlexGrid1.CellPictureAlignment = (4)
                            .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                            .MSHFlexGrid1.Row = 1
                            .MSHFlexGrid1.Col = 13
                            .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                            .MSHFlexGrid1.ColSel = 13
                            .MSHFlexGrid1.CellPicture = .Image1.Image
                            .MSHFlexGrid1.CellPictureAlignment = (4)
                            .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                            ' Only the new row's quantity cell (column 4) gets the OLE colour
                            ' &HFF00. TopRow then scrolls the grid so that row is visible.
                            .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                            .MSHFlexGrid1.Col = 4
                            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                            .MSHFlexGrid1.Focus()
                            .MSHFlexGrid1.TopRow = .MSHFlexGrid1.Rows - 1
                        End If
                    End With
                    ' Text8 counts added rows, Text10 accumulates row values formatted to two
                    ' decimals, and Text12 is kept equal to Text10.
                    frm.Text8.Text = Val(frm.Text8.Text) + 1
                    frm.Text10.Text = Format(Val(frm.Text10.Text) + newvardis, "########0.00")
                    frm.Text12.Text = Format(Val(frm.Text10.Text), "########0.00")
                End If

            End If

            recproduct.MoveNext()
        Loop

        ' The message appears even when no product qualified and no row was added.
        MsgBox("Opening Carried Forward")
        newvardis = 0
        tempstr = Nothing
        Recordset = Nothing
        varrSal = 0
        varrRep = 0
        Recordset1 = Nothing
        newvarrSal = 0
        newvarrRep = 0
        Recordset2 = Nothing
        varpno1 = 0
        varbal = 0
        varbal1 = 0
        varlanidno = 0
        newdis = 0
        recproduct = Nothing
        newcomp = 0
        varrow = 0
        newvarrow = Nothing
        plusbal = 0
        plusbal1 = 0
        chlno = Nothing
    End Sub

    ''' <summary>
    ''' For each selected product whose total stock is at or below its minimum, adds a row ordering
    ''' enough to reach its maximum, plus free quantity from the stock scheme. Both minimum and
    ''' maximum must be positive.
    ''' </summary>
    Public Sub OrderGenerationMin_SKFrmOrder(frm As SK_FrmOrder)

        On Error Resume Next
        Dim newvardis As Double
        Dim tempstr As String = String.Empty
        ' Sets the index so the Seek on the product number below finds the matching product
        ' record.
        pms.Mytable8.Index = "product1"

        Dim recstock As Object
        Dim rectemp As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim newdis As Double
        Dim varrate As Double
        Dim varcur As Double
        Dim varplus As Object
        Dim varrow As Short
        Dim varbal As Double
        Dim newvarmax As Double
        Dim newvarmin As Double
        Dim recproduct As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim varpno1 As Long
        Dim flag As Boolean


        Dim vCompany As Short
        frm.Text8.Text = ""
        frm.Text9.Text = ""
        frm.Text11.Text = ""
        frm.Text12.Text = ""
        ' Text10 is cleared to an empty string here and is not accumulated by this routine.
        frm.Text10.Text = ""


        Dim chldt = CDate(Format(CDate(frm.Text2.Text), "dd/MM/yyyy"))

        Dim newvartotdis As Double

        If IsMaskDateBlank(frm.MaskEdBox1) = True Then
            MsgBox("Please Enter The Effective Date")
            frm.MaskEdBox1.Focus()
            Exit Sub

        End If
        ' A Text6 that is zero or non-numeric, or a company number that is not positive, scans all
        ' products.
        If Val(frm.Text6.Text) = 0 Then
            recproduct = db.OpenRecordset("Select product.* from product order by pname")
        Else
            vCompany = Val(frm.Text6.Text)

            If vCompany > 0 Then
                recproduct = db.OpenRecordset("Select product.* from product where company=" & LTrim(RTrim(Str(vCompany))) & " order by pname")
            Else
                recproduct = db.OpenRecordset("Select product.* from product order by pname")
            End If
        End If
        ' With no products the loop is skipped, but the completion message is still shown.
        If recproduct.RecordCount > 0 Then
            recproduct.MoveFirst()

            Do While recproduct.EOF <> True

                varpno1 = recproduct.Fields("pno1").Value
                ' Positions Mytable8 on this product so the row's name, pack, tax and company come
                ' from it.
                pms.Mytable8.Seek("=", varpno1)
                varcur = 0
                newvarmax = recproduct.Fields("maximum").Value
                newvarmin = recproduct.Fields("minimum").Value
                ' Stock is summed over all stock rows of the product. A Null sum (no rows) and a
                ' negative total both count as 0.
                rectemp = db.OpenRecordset("Select sum(quantity) As qf from stock where pno1=" & LTrim(RTrim(CStr(varpno1))))
                varbal = 0
                If Not IsDBNull(rectemp.Fields("qf").Value) Then
                    varbal = rectemp.Fields("qf").Value
                End If
                If varbal < 0 Then
                    varbal = 0
                End If
                ' A product with a zero minimum or a zero maximum is never reordered here.
                If newvarmin > 0 And newvarmax > 0 Then
                    ' Reorder quantity is maximum minus current stock; for example, with minimum
                    ' 20, maximum 100 and stock 15, it gives 85. Stock equal to the minimum also
                    ' triggers a row.
                    If varbal <= newvarmin Then
                        varcur = 0
                        varcur = newvarmax - varbal
                        recstock = db.OpenRecordset("Select stock.* from stock WHERE pno1=" & LTrim(RTrim(Str(varpno1))) & " order by pno2 asc")
                        newvartotdis = 0
                        ' Free quantity scales the first stock row's scheme (scheme2 free per
                        ' scheme1 bought) to the reorder quantity. It is rounded with Math.Round's
                        ' half-to-even rule, so 85 under a 10+1 scheme gives 8.5, which becomes 8.
                        newvartotdis = (recstock.Fields("scheme2").Value * varcur) / recstock.Fields("scheme1").Value
                        newvartotdis = Math.Round(newvartotdis)

                        If frm.Option4.Checked = True Then
                            tempstr = "purchaserate"
                        ElseIf frm.Option5.Checked = True Then
                            tempstr = "salerate"
                        ElseIf frm.Option6.Checked = True Then
                            tempstr = "mrp"
                        ElseIf frm.Option7.Checked = True Then
                            tempstr = "instrate"
                        ElseIf frm.Option8.Checked = True Then
                            tempstr = "traderate"

                        End If
                        ' The rate comes from the first stock row, by pno2 order, in the column
                        ' selected by the checked option.
                        varrate = Val(recstock.Fields(tempstr).Value)
                        If frm.Option4.Checked = True Then
                            ' As in the carry-forward routine, purchase rate is replaced by the
                            ' latest purchase rate looked up for the product.
                            varrate = dmGetLatestPurRateForProduct(varpno1, varrate)
                        End If
                        newvardis = 0
                        newvardis = newvarmax * varrate

                        With frm
                            varrow = .MSHFlexGrid1.Rows
                            .MSHFlexGrid1.Rows = varrow + 1
                            .MSHFlexGrid1.FixedRows = 0
                            .MSHFlexGrid1.set_TextMatrix(varrow, 0, pms.Mytable8.Fields("pname").Value)

                            .MSHFlexGrid1.set_TextMatrix(varrow, 15, pms.Mytable8.Fields("pack1").Value.ToString().Trim() & " X " & pms.Mytable8.Fields("pack2").Value.ToString().Trim())
                            ' Column 4 takes the reorder quantity and column 5 the scheme free
                            ' quantity; the other cells follow the same layout as the
                            ' carry-forward rows.
                            .MSHFlexGrid1.set_TextMatrix(varrow, 4, LTrim(RTrim(Str(varcur))))
                            .MSHFlexGrid1.set_TextMatrix(varrow, 5, LTrim(RTrim(Str(newvartotdis))))
                            .MSHFlexGrid1.set_TextMatrix(varrow, 16, DecimalUpto24Num(varrate))

                            .MSHFlexGrid1.set_TextMatrix(varrow, 18, Format(Val(newvardis), "########0.00"))

                            .MSHFlexGrid1.set_TextMatrix(varrow, 19, pms.Mytable8.Fields("PURCHASETAX").Value)


                            .MSHFlexGrid1.set_TextMatrix(varrow, 24, pms.Mytable8.Fields("company").Value)
                            ' in_FrmOrderPmsCalcs receives the Short row index after the rate,
                            ' value, tax and company cells are set.
                            in_FrmOrderPmsCalcs(varrow, frm)
                            .MSHFlexGrid1.set_TextMatrix(varrow, 29, "0")
                            .MSHFlexGrid1.set_TextMatrix(varrow, 30, "0")
                            .MSHFlexGrid1.set_TextMatrix(varrow, 31, "0")
                            .MSHFlexGrid1.set_TextMatrix(varrow, 32, "0")
                            .MSHFlexGrid1.set_TextMatrix(varrow, 33, "By Sale")
                            .MSHFlexGrid1.set_RowData(varrow, pms.Mytable8.Fields("pno1").Value.ToString().Trim())
                            .MSHFlexGrid1.set_TextMatrix(varrow, 34, pms.Mytable8.Fields("pno1").Value.ToString().Trim)

                            ' Same post-row step as the carry-forward routine: PurOrderCal on the
                            ' default form instance, then FixedRows restored to 1.
                            PurOrderCal(My.Forms.SK_FrmOrder, Val(varrow), My.Forms.SK_FrmOrder)
                            .MSHFlexGrid1.FixedRows = 1
                            ' Re-applies the picture and colour styling to columns 7, 9, 11 and 13
                            ' over all data rows, then highlights the new quantity cell and
                            ' scrolls to it.
                            If .MSHFlexGrid1.Rows > 1 Then
                                .MSHFlexGrid1.FixedRows = 1
                                .MSHFlexGrid1.FillStyle = FillStyleSettings.flexFillRepeat
                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 7
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 7
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = (4)
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 9
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 9
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = (4)
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 11
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 11
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = (4)
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 13
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 13
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = (4)
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.Col = 4
                                .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                                .MSHFlexGrid1.Focus()
                                .MSHFlexGrid1.TopRow = .MSHFlexGrid1.Rows - 1
                            End If
                        End With


                    End If
                End If
                recproduct.MoveNext()
            Loop
        End If

        ' Text8 to Text12 stay as cleared at the start, since this routine keeps no count or value
        ' totals.
        MsgBox("Order Generation Is Completed By Maximum Qty")
        newvardis = 0
        tempstr = Nothing
        recstock = Nothing
        rectemp = Nothing
        newdis = 0
        varrate = 0
        varcur = 0
        varplus = Nothing
        varrow = Nothing
        varbal = 0
        newvarmax = Nothing
        newvarmin = Nothing
        recproduct = Nothing
        varpno1 = 0
        flag = Nothing


        vCompany = Nothing


        chldt = Nothing

        newvartotdis = 0

    End Sub

End Module
