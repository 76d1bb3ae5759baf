' Builds an automatic purchase order on an SK_FrmOrder form from recent outflow. For each
' candidate product it totals the sale and/or transfer-out quantities over a look-back window,
' projects that daily rate over a cover period and subtracts current stock. When something is
' still needed, it appends a grid row. The order type picked on SK_FrmCusparty decides which
' outflow counts, the first stock row supplies the rate, and the first date-valid scheme row
' supplies a scheme quantity. Each new row is passed to PurOrderCal, and the grid's picture
' columns are restyled after every addition.
Imports PMSWNET.pms
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Web.Script.Serialization
Imports AccountMaster3.FrmPrint
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports AccountMaster3.ChartAccount
Imports zxing
Imports System.Net.Http
Imports System.Security.Cryptography
Imports PMSWNET.ArcMang.ArcMang
Imports Microsoft.Office.Interop.Access
Imports DateFormatDll


Partial Module Sk_ModOrder

    ''' <summary>
    ''' Reads the effective date (Text2), anchor date (MaskEdBox1), look-back days (Text16), cover
    ''' days (Text4), company (Text6) and rate option from frm, then appends rows to
    ''' frm.MSHFlexGrid1. It relies on the shared Db, Mytable8 and ADOStrcnn being ready beforehand.
    ''' </summary>
    Public Sub OrderGeneration_SKFrmOrder(ByVal frm As SK_FrmOrder)

        ' While this is in force, any failing statement is skipped and execution continues with
        ' the next one, so a missing record or a bad date does not stop the loop; values left over
        ' from an earlier step may then be used.
        On Error Resume Next

        Dim mSheet01 As Dao.Recordset
        Dim mSheet02 As Dao.Recordset
        Dim mSheet03 As Dao.Recordset
        Dim rate As Double
        Dim qty As Double
        Dim amount As Double
        Dim mStock As Dao.Recordset
        Dim mScheme As Dao.Recordset
        Dim ff As Double
        Dim Fieldname As String = String.Empty
        Dim tcompany As Short
        Dim mConn As ADODB.Connection
        Dim tempr As Double

        ' Mytable8 is looked up by product number with Seek further down, which needs this index
        ' set first.
        Mytable8.Index = "product1"

        mConn = New ADODB.Connection
        ' This connection is used only to let ReturnOpeningStock read the stock for each product.
        mConn.Open(ADOStrcnn)

        Dim bq1 As DateTime
        Dim eq1 As DateTime
        Dim effectivedate As Date

        ' This date drives the stock lookup and the scheme validity check, not the sales window.
        effectivedate = CDate(Format(CDate(frm.Text2.Text), "dd/MM/yyyy"))

        Dim check As Boolean = IsMaskDateBlank(frm.MaskEdBox1)

        If check = True Then
            MsgBox("Please Enter The Effective Date")
            frm.MaskEdBox1.Focus()
            Exit Sub
        End If

        ' Both day counts must be positive: Text16 is the divisor in the projection and Text4 the
        ' multiplier, so a zero would give either a division by zero or no order.
        If Val(frm.Text16.Text) <= 0 Then
            MsgBox("Please Enter The Date Sales Days.")
            frm.Text16.Focus()
            Exit Sub
        End If
        If Val(frm.Text4.Text) <= 0 Then
            MsgBox("Please Enter The Date Sales Days.")
            frm.Text4.Focus()
            Exit Sub
        End If

        Dim newordertype As String
        Dim cusparty As String
        Dim qq As String
        Dim noon As Integer
        Dim tday1 As Double
        Dim tquantity As Double
        Dim ProductNumber As Integer
        Dim rowIndex As Integer

        noon = CInt(Val(frm.Text16.Text))
        tday1 = Val(frm.Text4.Text)

        bq1 = CDate(Format(CDate(frm.MaskEdBox1.Text), "dd/MM/yyyy"))

        ' The window runs from eq1 up to bq1 and both ends are included by BETWEEN, so 30 in
        ' Text16 covers the 30 days before the MaskEdBox1 date plus that day itself.
        eq1 = bq1.AddDays(-Val(frm.Text16.Text))

        If frm.Text2.Text.Trim = "" Then
            frm.Text6.Text = ""
        End If

        newordertype = String.Empty
        cusparty = String.Empty

        ' These are the choices offered on SK_FrmCusparty; the loop below reads the selection back
        ' from that form's grid.
        newordertype = "|SL|SALE,T-OUT,BOTH"
        Call Sk_LoadCusparty(newordertype, 1, "", "2000", "1", 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        Dim I As Short
        ' A ticked row has 1 in column 1 and its label in column 2. If several rows are ticked the
        ' last one wins; if none is, cusparty stays empty and is treated like BOTH below.
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1) = 1 Then
                cusparty = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2)
            End If
        Next

        ' Chooses the candidate products. With no Text16 value, it takes every product sold or
        ' transferred out in the window for the chosen type. Otherwise it takes every product of
        ' the company number in Text6, ordered by name.
        If frm.Text16.Text = "" Then
            qq = String.Empty
            If cusparty = "SALE" Then
                ' Mid rearranges the date's text from day/month/year into month-day-year for
                ' Access # literals; this only works when the current culture turns a Date into
                ' dd/MM/yyyy text.
                qq = "select distinct sd.pno1 from sale as s inner join saledetail as sd on s.invno = sd.invno where s.invdate between #" & Mid(eq1, 4, 2) & "-" & Mid(eq1, 1, 2) & "-" & Mid(eq1, 7, 4) & "# and #" & Mid(bq1, 4, 2) & "-" & Mid(bq1, 1, 2) & "-" & Mid(bq1, 7, 4) & "#"
            ElseIf cusparty = "T-OUT" Then
                qq = "select distinct td.pno1 from transferout as t inner join transferoutdetail as td on t.invno = td.invno where t.invdate between #" & Mid(eq1, 4, 2) & "-" & Mid(eq1, 1, 2) & "-" & Mid(eq1, 7, 4) & "# and #" & Mid(bq1, 4, 2) & "-" & Mid(bq1, 1, 2) & "-" & Mid(bq1, 7, 4) & "#"
            Else
                qq = "select distinct sd.pno1 from sale as s inner join saledetail as sd on s.invno = sd.invno where s.invdate between #" & Mid(eq1, 4, 2) & "-" & Mid(eq1, 1, 2) & "-" & Mid(eq1, 7, 4) & "# and #" & Mid(bq1, 4, 2) & "-" & Mid(bq1, 1, 2) & "-" & Mid(bq1, 7, 4) & "# UNION  select distinct td.pno1 from transferout as t inner join transferoutdetail as td on t.invno = td.invno where t.invdate between #" & Mid(eq1, 4, 2) & "-" & Mid(eq1, 1, 2) & "-" & Mid(eq1, 7, 4) & "# and #" & Mid(bq1, 4, 2) & "-" & Mid(bq1, 1, 2) & "-" & Mid(bq1, 7, 4) & "#"
            End If

            mSheet03 = Db.OpenRecordset(qq, Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            tcompany = CShort(Val(frm.Text6.Text))
            mSheet03 = Db.OpenRecordset("Select product.pno1 from product where company=" & tcompany.ToString.Trim & " order by pname", Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If

        ' On a dynaset, RecordCount counts only the rows visited so far, but any value above zero
        ' still means at least one row exists.
        If mSheet03.RecordCount > 0 Then
            mSheet03.MoveFirst()
            Do While Not mSheet03.EOF
                ProductNumber = mSheet03.Fields("pno1").Value
                ' Both totals are fetched for every product; which of them count depends on
                ' cusparty.
                mSheet01 = Db.OpenRecordset("Select sum(quantity) As qf from saledetail where (invno In(Select sale.invno from sale where invdate between #" & Mid(eq1, 4, 2) & "-" & Mid(eq1, 1, 2) & "-" & Mid(eq1, 7, 4) & "# And #" & Mid(bq1, 4, 2) & "-" & Mid(bq1, 1, 2) & "-" & Mid(bq1, 7, 4) & "#) And pno1=" & ProductNumber.ToString.Trim & ")", Dao.RecordsetTypeEnum.dbOpenDynaset)
                mSheet02 = Db.OpenRecordset("Select sum(quantity) As qf from transferoutdetail where (invno In(Select transferout.invno from transferout where invdate between #" & Mid(eq1, 4, 2) & "-" & Mid(eq1, 1, 2) & "-" & Mid(eq1, 7, 4) & "# And #" & Mid(bq1, 4, 2) & "-" & Mid(bq1, 1, 2) & "-" & Mid(bq1, 7, 4) & "#) And pno1=" & ProductNumber.ToString.Trim & ")", Dao.RecordsetTypeEnum.dbOpenDynaset)

                qty = 0
                If cusparty = "SALE" Then
                    If Not IsDBNull(mSheet01.Fields("qf").Value) Then
                        qty = mSheet01.Fields("qf").Value
                    End If
                ElseIf cusparty = "T-OUT" Then
                    If Not IsDBNull(mSheet02.Fields("qf").Value) Then
                        qty = mSheet02.Fields("qf").Value
                    End If
                Else
                    ' Any type other than SALE or T-OUT, including BOTH and no choice at all, adds
                    ' the two totals together. A null sum, which means no matching rows, counts as
                    ' zero.
                    If Not IsDBNull(mSheet01.Fields("qf").Value) Then
                        qty = mSheet01.Fields("qf").Value
                    End If

                    If Not IsDBNull(mSheet02.Fields("qf").Value) Then
                        qty = qty + mSheet02.Fields("qf").Value
                    End If
                End If

                ff = 0
                ' This is the stock on hand at the effective date; a negative balance is treated
                ' as zero so it cannot raise the order.
                ff = ReturnOpeningStock(ProductNumber, effectivedate, mConn, "", "")
                If ff <= 0 Then
                    ff = 0
                End If

                amount = 0
                ' Daily outflow times cover days, minus stock: 60 sold over 30 days, with 15 cover
                ' days and 10 in stock, gives 60 / 30 * 15 - 10 = 20.
                amount = qty / noon * tday1 - ff

                ' Math.Round rounds halves to the even number, so 2.5 becomes 2 and 3.5 becomes 4.
                amount = Math.Round(amount)

                ' Products with no outflow, or with enough stock to cover the period, get no row.
                If qty > 0 And amount > 0 Then

                    Mytable8.Seek("=", ProductNumber)
                    If Mytable8.NoMatch = False Then

                        ' Only the first row, the one with the lowest pno2, supplies the rate
                        ' below.
                        mStock = Db.OpenRecordset("Select stock.* from stock WHERE pno1=" & ProductNumber.ToString.Trim & " order by " &
                        "pno2 asc", Dao.RecordsetTypeEnum.dbOpenDynaset, Missing.Value, Missing.Value)
                        mScheme = Nothing
                        ' Matches schemes valid on the effective date for this product: the date
                        ' falls inside from–to, or one or both ends are null. The first row, the
                        ' one with the highest orderby, is the one used.
                        mScheme = Db.OpenRecordset("Select scheme.* from scheme where ((#" & Mid(effectivedate, 4, 2) & "-" & Mid(effectivedate, 1, 2) & "-" & Mid(effectivedate, 7, 4) & "# between from And To) Or (#" & Mid(effectivedate, 4, 2) & "-" & Mid(effectivedate, 1, 2) & "-" & Mid(effectivedate, 7, 4) & "# <= To And from=null) Or (#" & Mid(effectivedate, 4, 2) & "-" & Mid(effectivedate, 1, 2) & "-" & Mid(effectivedate, 7, 4) & "# >= from And To=null) Or (from=null And To=null)) And pnoon=" & LTrim(RTrim(Str(ProductNumber))) & " order by orderby desc ", Dao.RecordsetTypeEnum.dbOpenDynaset, Missing.Value, Missing.Value)
                        tquantity = 0
                        ' The scheme quantity scales the order by scheme2 per scheme1: with
                        ' scheme1 10, scheme2 1 and an order of 20, it comes to 2.
                        tquantity = mScheme.Fields("scheme2").Value / mScheme.Fields("scheme1").Value * amount
                        tquantity = Math.Round(tquantity)


                        ' The checked option names the stock column used as the rate. If none is
                        ' checked, Fieldname keeps the previous product's value, which is empty on
                        ' the first product.
                        If frm.Option4.Checked = True Then
                            Fieldname = "purchaserate"
                        ElseIf frm.Option5.Checked = True Then
                            Fieldname = "salerate"
                        ElseIf frm.Option6.Checked = True Then
                            Fieldname = "mrp"
                        ElseIf frm.Option7.Checked = True Then
                            Fieldname = "instrate"
                        ElseIf frm.Option8.Checked = True Then
                            Fieldname = "traderate"
                        End If
                        rate = Val(mStock.Fields(Fieldname).Value)

                        If frm.Option4.Checked = True Then
                            ' For the purchase-rate option, the stock value is passed to
                            ' dmGetLatestPurRateForProduct and replaced by what that function
                            ' returns.
                            rate = dmGetLatestPurRateForProduct(ProductNumber, rate)
                        End If

                        tempr = 0

                        ' This is the line value, so 20 units at 12.5 gives 250.00 in column 18.
                        tempr = amount * rate

                        With frm
                            ' The new row index equals the old row count, so the row is appended
                            ' after the last existing one.
                            rowIndex = frm.MSHFlexGrid1.Rows
                            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                            ' Fixed rows are dropped while the row is filled and set back to 1
                            ' after PurOrderCal runs.
                            .MSHFlexGrid1.FixedRows = 0
                            .MSHFlexGrid1.TextMatrix(rowIndex, 0) = Mytable8.Fields("pname").Value
                            .MSHFlexGrid1.TextMatrix(rowIndex, 15) = Mytable8.Fields("pack1").Value.ToString.Trim & " X " & Mytable8.Fields("pack2").Value.ToString.Trim
                            .MSHFlexGrid1.TextMatrix(rowIndex, 4) = LTrim(RTrim(Str(amount)))
                            .MSHFlexGrid1.TextMatrix(rowIndex, 5) = LTrim(RTrim(Str(tquantity)))
                            .MSHFlexGrid1.TextMatrix(rowIndex, 16) = DecimalUpto24Num(rate)
                            .MSHFlexGrid1.TextMatrix(rowIndex, 18) = Format(Val(tempr), "########0.00")
                            .MSHFlexGrid1.TextMatrix(rowIndex, 19) = Mytable8.Fields("PURCHASETAX").Value
                            .MSHFlexGrid1.TextMatrix(rowIndex, 24) = Mytable8.Fields("company").Value
                            ' Columns 29 to 32 start at zero, and column 33 marks the row as
                            ' generated from sales.
                            .MSHFlexGrid1.TextMatrix(rowIndex, 29) = "0"
                            .MSHFlexGrid1.TextMatrix(rowIndex, 30) = "0"
                            .MSHFlexGrid1.TextMatrix(rowIndex, 31) = "0"
                            .MSHFlexGrid1.TextMatrix(rowIndex, 32) = "0"
                            .MSHFlexGrid1.TextMatrix(rowIndex, 33) = "By Sale"
                            ' The product number is kept both as the row's RowData and as text in
                            ' column 34.
                            .MSHFlexGrid1.RowData(rowIndex) = CInt(Mytable8.Fields("pno1").Value.ToString.Trim)
                            .MSHFlexGrid1.TextMatrix(rowIndex, 34) = Mytable8.Fields("pno1").Value.ToString.Trim


                            ' PurOrderCal is given the default SK_FrmOrder instance twice,
                            ' together with the new row number.
                            Call PurOrderCal(SK_FrmOrder, Val(rowIndex), SK_FrmOrder)

                            .MSHFlexGrid1.FixedRows = 1

                        End With

                        With SK_FrmOrder
                            If .MSHFlexGrid1.Rows > 1 Then

                                .MSHFlexGrid1.FixedRows = 1
                                ' flexFillRepeat makes each cell property set below apply to the
                                ' whole Row..RowSel by Col..ColSel block. As a result, columns 7,
                                ' 9, 11 and 13 get Image1 centred on the fixed back colour in
                                ' every data row.
                                .MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 7

                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 7
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = 4
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed

                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 9
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 9
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = 4
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed

                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 11
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 11
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = 4
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed

                                .MSHFlexGrid1.Row = 1
                                .MSHFlexGrid1.Col = 13
                                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.ColSel = 13
                                .MSHFlexGrid1.CellPicture = .Image1.Image
                                .MSHFlexGrid1.CellPictureAlignment = 4
                                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed

                                ' Only the newest row's order-quantity cell is coloured, and OLE
                                ' &HFF00 is green; setting TopRow to that row then scrolls it into
                                ' view.
                                .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                                .MSHFlexGrid1.Col = 4
                                .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

                                .MSHFlexGrid1.Focus()

                                .MSHFlexGrid1.TopRow = .MSHFlexGrid1.Rows - 1
                            End If
                        End With

                        ' Text8 counts the rows added. Text12 copies Text10's value, and Text10 is
                        ' reset to 0 once the loop ends.
                        frm.Text8.Text = Val(frm.Text8.Text) + 1
                        frm.Text12.Text = Format(Val(frm.Text10.Text), "########0.00")

                    End If
                End If


                mSheet03.MoveNext()
            Loop

            frm.Text10.Text = 0
        End If

        ' This message appears whenever validation passed, even if no product produced a row.
        MsgBox("Auto Order Generation Is Completed")
        ' Releases the recordset references and resets the locals to their defaults.
        mSheet01 = Nothing
        mSheet02 = Nothing
        mSheet03 = Nothing
        rate = Nothing
        qty = Nothing
        amount = Nothing
        mStock = Nothing
        mScheme = Nothing
        ff = Nothing
        Fieldname = Nothing
        tempr = Nothing
        bq1 = Nothing
        eq1 = Nothing
        noon = Nothing
        tday1 = Nothing
        tquantity = Nothing
        rowIndex = Nothing
    End Sub

End Module
