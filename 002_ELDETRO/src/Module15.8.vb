' Manages the company-order line grid on Form1001. One routine builds the 21-column grid layout.
' Another pulls a chosen grid row back into the entry boxes for editing, blanks that row and
' adjusts the count and amount totals. A third re-sums quantity plus free into Text18. The column
' order set in dm_CompanyOrderInGridStructure must match the indexes read and cleared in
' dm_CompanyItemAddUp and DM_CalculateTotalQty. DM_GetProductNoLevelWise turns levels picked on
' SK_FrmCusparty into a comma list of product numbers, and asLoadSaleQtyF2_ORD shows the latest
' order line for the current party and product in a popup panel. Every routine runs under On Error
' Resume Next, so a failing statement is skipped rather than raised.
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module15

    Public Sub dm_CompanyItemAddUp(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim i As Integer
        Dim k As Integer
        k = Form1001.MSHFlexList.Row
        ' Row 0 is the fixed header row set by dm_CompanyOrderInGridStructure, so it never holds
        ' an item. A blank product name in column 0 marks a row that is empty or was already
        ' pulled back.
        If k = 0 Then Exit Sub
        If Form1001.MSHFlexList.TextMatrix(k, 0) = "" Then Exit Sub
        ' Column 10 is the release quantity. Any positive value means the line has already been
        ' converted, so editing is refused and focus returns to the grid. For example, "3" blocks
        ' the edit, while "0" or a blank lets it through.
        If Val(Form1001.MSHFlexList.TextMatrix(k, 10)) > 0 Then
            MsgBox("Can not Modify!!!" & Chr(13) & "This item has already converted!")
            Form1001.MSHFlexList.BringToFront()
            Form1001.MSHFlexList.Focus()
            Exit Sub
        End If
        With Form1001
            .txtCind.Text = ""
            ' txtCind records which grid row index was pulled back into the entry fields.
            .txtCind.Text = k
            ' Each box takes the column with the matching header: 0 product, 1 batch, 2 packing, 3
            ' quantity, 4 free, 5 rate, 6 tax and so on up to 20 for product position. Column 10
            ' is only checked above and is not copied.
            .txtPrdName.Text = .MSHFlexList.TextMatrix(k, 0)
            .txtBatchno.Text = .MSHFlexList.TextMatrix(k, 1)
            .Text15.Text = .MSHFlexList.TextMatrix(k, 2)
            .Text4.Text = .MSHFlexList.TextMatrix(k, 3)
            .Text5.Text = .MSHFlexList.TextMatrix(k, 4)
            .Text6.Text = .MSHFlexList.TextMatrix(k, 5)
            .CmbTax.Text = .MSHFlexList.TextMatrix(k, 6)
            .txtDisc.Text = .MSHFlexList.TextMatrix(k, 7)
            .Text7.Text = .MSHFlexList.TextMatrix(k, 8)
            .Text19.Text = .MSHFlexList.TextMatrix(k, 9)
            .Text20.Text = .MSHFlexList.TextMatrix(k, 11)
            .txtpno.Text = .MSHFlexList.TextMatrix(k, 12)
            .txtTaxAmt.Text = .MSHFlexList.TextMatrix(k, 13)
            .txtDiscAmt.Text = .MSHFlexList.TextMatrix(k, 14)
            .txtNetAmt.Text = .MSHFlexList.TextMatrix(k, 15)
            .txtNetRate.Text = .MSHFlexList.TextMatrix(k, 16)
            .TextBox1.Text = .MSHFlexList.TextMatrix(k, 17)
            .TextBox2.Text = .MSHFlexList.TextMatrix(k, 18)
            .TxtMrp.Text = .MSHFlexList.TextMatrix(k, 19)
            .txtProdPos.Text = .MSHFlexList.TextMatrix(k, 20)
            ' Multi-unit details are reloaded only for sectorId 5 or a form using multiple units.
            ' The call reads txtpno, txtProdPos, txtBatchno and Text15, so it must stay after
            ' those boxes are filled.
            If pms.sectorId = 5 Or .useMultiUnit = 1 Then
                Dim c As New pmsClsMultiUnit_UC
                c.dmAddUpMultiUnitList(.PmsUCMultiUnit1, .Text4, .dtMUnitPOrd, Val(.txtpno.Text), Val(.txtProdPos.Text), .txtBatchno.Text, .lblUnitNo.Text, .txtStripBoxLocation,
                                       False, .Text15.Text, False, .Text5.Name, .txtPrdName.Name, .Text4.Name,
                                       .txtMUnitShow)
            End If
        End With
        ' Blanks columns 0 to 20 instead of removing the row. Later row indexes therefore do not
        ' shift, and the empty column 0 makes this routine ignore the row next time.
        With Form1001.MSHFlexList
            For i = 0 To 20
                .TextMatrix(k, i) = ""
            Next i
        End With

        ' Text8 holds the item count and Text10 the running amount. The removed line's amount
        ' comes from Text7, which was just filled from column 8. For example, 5 items totalling
        ' 1200 with a 300 line become 4 items and 900.
        Form1001.Text8.Text = Val(Form1001.Text8.Text) - 1
        Form1001.Text10.Text = Val(Form1001.Text10.Text) - Val(Form1001.Text7.Text)

        Form1001.Text4.Focus()
        ' Re-totals the quantity now that this row's quantity and free columns have been cleared.
        Call DM_CalculateTotalQty(Form1001)

    End Sub

    ''' <summary>
    ''' Rebuilds MSHFlexList from scratch as one fixed header row over 21 columns. Other routines
    ''' read and clear these columns by index.
    ''' </summary>
    Public Sub dm_CompanyOrderInGridStructure(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim i As Integer

        With Form1001
            .MSHFlexList.Clear()
            .MSHFlexList.ClearStructure()
            .MSHFlexList.Cols = 21
            .MSHFlexList.Rows = 1
            With .MSHFlexList
                .FixedRows = 1

                .TextMatrix(0, 0) = "Product Name"
                .TextMatrix(0, 1) = " batchName"
                .TextMatrix(0, 2) = "Packing"
                .TextMatrix(0, 3) = "Quantity"
                .TextMatrix(0, 4) = "Free"
                .TextMatrix(0, 5) = "Rate"


                .TextMatrix(0, 6) = "Pur Tax"
                .TextMatrix(0, 6) = "Pur Tax"
                .TextMatrix(0, 7) = "Dis%"


                .TextMatrix(0, 8) = "Amount  "
                .TextMatrix(0, 9) = "Godown"
                .TextMatrix(0, 10) = "Release Qty"
                .TextMatrix(0, 11) = "Pack"
                .TextMatrix(0, 12) = "pno"
                .TextMatrix(0, 13) = "TaxAmt"
                .TextMatrix(0, 14) = "DisAmt"
                .TextMatrix(0, 15) = "NetAmt"
                .TextMatrix(0, 16) = "NetRate"
                .TextMatrix(0, 17) = "ActRate"
                .TextMatrix(0, 18) = "Scheme"
                .TextMatrix(0, 19) = "Mrp"
                .TextMatrix(0, 20) = "ProdPos"
                ' With company-order batches in use, the batch, tax, discount and MRP columns get
                ' real widths. Otherwise they get width 1, which keeps the columns and their data
                ' but hides them, and the product name column widens to fill the space.
                If RkCheckCompanyOrderBatch() = 1 Then
                    .ColWidth(0) = 3200
                    .ColWidth(1) = 1380
                    .ColWidth(2) = 1350
                    .ColWidth(4) = 1200
                    .ColWidth(6) = 1200
                    .ColWidth(7) = 850
                    .ColWidth(19) = 1000
                Else
                    .ColWidth(0) = 6450
                    .ColWidth(2) = 1400
                    .ColWidth(4) = 1300
                    .ColWidth(1) = 1
                    .ColWidth(6) = 1
                    .ColWidth(7) = 1
                    .ColWidth(19) = 1
                End If
                .ColWidth(20) = 1000
                .ColWidth(3) = 1450
                .ColWidth(5) = 1200
                .ColWidth(8) = 1500
                ' The godown column is shown only when the godown parameter is set; otherwise it
                ' is hidden at width 1.
                If GetParameterDataTable("godown", False, 0) = True Then
                    .ColWidth(9) = 1000
                Else
                    .ColWidth(9) = 1
                End If
                .ColWidth(10) = 1200
                .ColWidth(11) = 1000
                ' The pno column is always hidden, yet dm_CompanyItemAddUp still reads it into
                ' txtpno.
                .ColWidth(12) = 1
                .ColWidth(13) = 1000
                .ColWidth(14) = 1000
                .ColWidth(15) = 1000
                .ColWidth(16) = 1000
                .ColWidth(17) = 1000
                .ColWidth(18) = 1000
                ' In the flex grid, alignment 1 is left-centre and 7 is right-centre. Text columns
                ' therefore sit left and numeric columns sit right.
                .ColAlignment(0) = 1
                .ColAlignment(1) = 1
                .ColAlignment(2) = 1
                .ColAlignment(3) = 7
                .ColAlignment(4) = 7
                .ColAlignment(5) = 7
                .ColAlignment(6) = 1
                .ColAlignment(7) = 7
                .ColAlignment(8) = 7
                .ColAlignment(9) = 7
                .ColAlignment(10) = 7
                .ColAlignment(11) = 1
                .ColAlignment(12) = 1
                .ColAlignment(13) = 7
                .ColAlignment(14) = 7
                .ColAlignment(15) = 7
                .ColAlignment(16) = 7
                .ColAlignment(17) = 7
                .ColAlignment(18) = 7
                .ColAlignment(19) = 7
                ' Cell properties act on the current cell, so stepping Col across every column
                ' formats one cell per column in bold on a cyan background.
                For i = 0 To .Cols - 1
                    .Col = i

                    .CellFontBold = True
                    .CellBackColor = ColorTranslator.FromOle(RGB(0, 255, 255))
                Next i
            End With
        End With

    End Sub

    ''' <summary>
    ''' Adds column 3 (quantity) and column 4 (free) over the grid rows and writes the total to
    ''' Text18. Val turns header text and blank cells into 0, so rows of 10+2 and 5+0 give 17.
    ''' </summary>
    Public Sub DM_CalculateTotalQty(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim TQty As Double
        Dim i As Integer
        With Form1001
            For i = 0 To .MSHFlexList.Rows
                TQty = TQty + Val(.MSHFlexList.TextMatrix(i, 3)) + Val(.MSHFlexList.TextMatrix(i, 4))
            Next i
            .Text18.Text = TQty
        End With
    End Sub
    ''' <summary>
    ''' Lets the user pick product levels and returns the linked product numbers as a
    ''' comma-separated string. It returns an empty string when LevelProducts has no rows at all.
    ''' </summary>
    Public Function DM_GetProductNoLevelWise(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim i As Integer
        Dim ViewLevel19Ln As String = String.Empty
        Dim ViewLevel29Ln As String = String.Empty
        Dim ViewLevel39Ln As String = String.Empty
        Dim ViewLevel49Ln As String = String.Empty
        Dim R19Lc As String = String.Empty
        Dim R29Lc As String = String.Empty
        Dim R39Lc As String = String.Empty
        Dim R49Lc As String = String.Empty
        Dim SFld9Ld As String = String.Empty
        Dim SFld29Ld As String = String.Empty
        Dim ViewProd1Ln As String = String.Empty
        Dim SqlQ1Lc As String = String.Empty
        Dim re9Lt As Object
        Dim LevNoLc As String = String.Empty
        Dim lRs As New ADODB.Recordset
        ' This first query only checks whether any level-to-product links exist, so the picker is
        ' skipped when there are none.
        SqlQ1Lc = "select Pno1 from LevelProducts"
        lRs.Open(SqlQ1Lc, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If lRs.RecordCount = 0 Then
            DM_GetProductNoLevelWise = ""
            lRs.Close()
        Else
            DM_GetProductNoLevelWise = ""

            ' Four level queries are handed to the picker, one per level. The level 2 to 4 queries
            ' also select the parent level number.
            ViewLevel19Ln = "select P1.Sname,P1.Sno from ProdLevel1 as P1 order by P1.Sname"
            ViewLevel29Ln = "select P2.Sname,P2.Sno,P2.Level1no from ProdLevel2 as P2 order by P2.Sname ::2=1"
            ViewLevel39Ln = "select P3.Sname,P3.Sno,P3.Level2no from ProdLevel3 as P3 order by P3.Sname ::2=1"
            ViewLevel49Ln = "select P4.Sname,P4.Sno,P4.Level3no from ProdLevel4 as P4 order by P4.Sname ::2=1"

            ' Captions and widths are comma strings with one entry per selected column. For
            ' example, 2500 and 1000 apply to Sname and Sno.
            R19Lc = "LEVEL 1,SNO"
            R29Lc = "LEVEL 2,SNO"
            R39Lc = "LEVEL 3,SNO"
            R49Lc = "LEVEL 4,SNO"
            SFld9Ld = "2500,1000"
            SFld29Ld = "2500,1000,1"
            ViewProd1Ln = "1,1"

            Sk_ModCusparty.Sk_LoadCusparty(ViewLevel19Ln, 0, R19Lc, SFld9Ld, ViewProd1Ln, 1, pms.G_Con, 0, "", "USE LEVEL", ViewLevel29Ln, 0,
                        R29Lc, SFld29Ld, ViewProd1Ln, 1, pms.G_Con, ViewLevel39Ln, 0, R39Lc, SFld29Ld, ViewProd1Ln, 1,
                          pms.G_Con, ViewLevel49Ln, 0, R49Lc, SFld29Ld, ViewProd1Ln, 1, pms.G_Con,
                          "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
                          Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' After the picker returns, rows of MSHFlexGrid4 whose column 1 equals 1 count as
            ' ticked, and their column 3 values are joined with commas. For example, ticked rows
            ' holding 4 and 7 give "4,7".
            For i = 1 To SK_FrmCusparty.MSHFlexGrid4.Rows - 1
                With SK_FrmCusparty
                    If .MSHFlexGrid4.TextMatrix(i, 1) = 1 Then
                        If LevNoLc <> "" Then
                            LevNoLc = LevNoLc & "," & .MSHFlexGrid4.TextMatrix(i, 3)
                        Else
                            LevNoLc = .MSHFlexGrid4.TextMatrix(i, 3)
                        End If
                    End If
                End With
            Next i
            ' The picker form is closed only after its grid has been read.
            SK_FrmCusparty.Close()
            If LevNoLc <> "" Then
                ' The joined values go straight into an IN list, so each must be a plain number
                ' for the query to run.
                SqlQ1Lc = "select pno1 from LevelProducts where Levelno in (" & LevNoLc & ")"
                ' The recordset is still open on the first query, so it is closed before being
                ' reopened.
                If lRs.State = 1 Then lRs.Close()
                lRs.Open(SqlQ1Lc, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If lRs.RecordCount > 0 Then
                    Do While Not lRs.EOF
                        ' The first product number is stored alone and each later one is appended
                        ' after a comma.
                        If re9Lt <> "" Then
                            re9Lt = re9Lt & "," & lRs.Fields("pno1").Value
                        Else
                            re9Lt = lRs.Fields("pno1").Value
                        End If
                        lRs.MoveNext()
                    Loop
                End If
            End If
            DM_GetProductNoLevelWise = re9Lt
            ViewLevel19Ln = Nothing
            ViewLevel29Ln = Nothing
            ViewLevel39Ln = Nothing
            ViewLevel49Ln = Nothing
            R19Lc = Nothing
            R29Lc = Nothing
            R39Lc = Nothing
            R49Lc = Nothing
            SFld9Ld = Nothing
            SFld29Ld = Nothing
            ViewProd1Ln = Nothing
            SqlQ1Lc = Nothing
            re9Lt = Nothing
            LevNoLc = Nothing
            lRs = Nothing
        End If
    End Function

    ''' <summary>
    ''' Toggles a popup showing the latest company order line for the current party and product. A
    ''' call while the panel is visible just hides it; otherwise the small grid is rebuilt, filled
    ''' and shown.
    ''' </summary>
    Public Sub asLoadSaleQtyF2_ORD(ByRef frm As Object, ByRef FrameContainer As Panel, ByRef asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef fld As String, ByRef sender As TextBox)
        On Error Resume Next

        Dim frmBottom, frmTTop, frmRight, frmTLeft As Object
        Dim Plength, Wid, frmLeft, frmTop As Integer
        Dim qty As String = String.Empty
        Dim iRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim vSno As Integer
        Dim xxd, t2, tVal As Object
        Dim qu As String
        Dim condi As Short
        Dim lRs As ADODB.Recordset
        Dim rct, rct1 As PmsUtl.RECT
        If FrameContainer.Visible = True Then
            FrameContainer.Visible = False
            Exit Sub
        End If

        ' Setting Rows and Cols to 0 first discards earlier content. The grid is then laid out as
        ' 2 rows of label, colon, value, spacer, label, colon and value.
        asGrid.Rows = 0
        asGrid.Cols = 0
        asGrid.Cols = 7
        asGrid.Rows = 2
        asGrid.TextMatrix(0, 0) = "Qty + Free "

        asGrid.ColWidth(0) = 1200


        asGrid.TextMatrix(0, 1) = ":"
        asGrid.ColWidth(1) = 150

        asGrid.TextMatrix(0, 2) = ""
        asGrid.ColWidth(2) = 1000

        asGrid.TextMatrix(0, 3) = ""
        asGrid.ColWidth(3) = 100


        asGrid.TextMatrix(0, 4) = "Rate "
        asGrid.ColWidth(4) = 1200

        asGrid.TextMatrix(0, 5) = ":"
        asGrid.ColWidth(5) = 150

        asGrid.TextMatrix(0, 6) = ""
        asGrid.ColWidth(6) = 1000


        asGrid.ColAlignment(6) = 1

        asGrid.TextMatrix(1, 0) = "Ord No."
        asGrid.TextMatrix(1, 1) = ":"
        asGrid.TextMatrix(1, 2) = ""
        asGrid.TextMatrix(1, 3) = ""
        asGrid.TextMatrix(1, 4) = "Ord Date"
        asGrid.TextMatrix(1, 5) = ":"
        asGrid.TextMatrix(1, 6) = ""
        qu = String.Empty
        lRs = New ADODB.Recordset
        If FrameContainer.Visible = False Then
            t2 = frm.txtPartyNo.Text
            ' Both a party number and a product number are needed. If either is blank, the routine
            ' leaves with the grid built but the panel still hidden.
            If t2 = "" Then Exit Sub
            xxd = frm.txtpno.Text
            If xxd = "" Then Exit Sub
            vSno = Val(frm.txtpno.Text)
            condi = 0
            Dim grCondtd() As DataRow
            grCondtd = GetParameter2DataTable("fieldname1='QtyDetailOnF2'", False, 0, False)

            If grCondtd.Length > 0 Then condi = grCondtd(0)("fieldvalue1").ToString
            If condi = 0 Then condi = 1
            ' Sorting newest date first makes the first record the latest order line for this
            ' party and product. Only that record is displayed.
            qu = "select 'PurOrd' AS iType,s.sno,s.[date],s.pcode,sd.quantity,sd.free,sd.rate,sd.amount from companyorder s inner join companyorderdetail sd on s.sno=sd.sno where s.pcode =" & Trim(Str(t2)) & " and sd.pno1=" & Trim(Str(vSno)) & " order by s.[date] desc"
            iRs = pms.Db.OpenRecordset(qu, RecordsetTypeEnum.dbOpenDynaset)
            If iRs.RecordCount > 0 Then
                qty = ""
                ' Qty shows the quantity followed by "+free" when free is present, so 10 and 2
                ' give "10+2". A blank quantity with free 2 gives "+2".
                If iRs.Fields("quantity").Value.ToString.Trim.Length > 0 Then
                    qty = CStr(Val(qty) + iRs.Fields("quantity").Value)
                End If
                If iRs.Fields("free").Value.ToString.Trim.Length > 0 Then
                    qty = qty & "+" & iRs.Fields("free").Value.ToString.Trim
                End If
                asGrid.TextMatrix(0, 2) = qty

                asGrid.TextMatrix(0, 6) = pms.DecimalUpto24Num(iRs.Fields("rate").Value)
                asGrid.TextMatrix(1, 2) = iRs.Fields("sno").Value
                ' The order date is shown as day/month/two-digit year.
                asGrid.TextMatrix(1, 6) = Format(iRs.Fields("date").Value, "dd/MM/yy")

            End If
            asGrid.ColAlignment(0) = 1
            asGrid.ColAlignment(1) = 1
            asGrid.ColAlignment(4) = 1

            asGrid.ColAlignment(2) = 7
            asGrid.ColAlignment(6) = 7

            ' CellFontBold affects only the current cell, so Col and Row are moved cell by cell to
            ' bold the label and colon columns 0, 1, 4 and 5.
            asGrid.Col = 0
            asGrid.Row = 0

            asGrid.CellFontBold = True

            asGrid.Row = 1

            asGrid.CellFontBold = True

            asGrid.Row = 2

            asGrid.CellFontBold = True

            asGrid.Row = 3

            asGrid.CellFontBold = True

            asGrid.Row = 4
            asGrid.CellFontBold = True
            asGrid.Col = 1
            asGrid.Row = 0

            asGrid.CellFontBold = True

            asGrid.Row = 1

            asGrid.CellFontBold = True

            asGrid.Row = 2

            asGrid.CellFontBold = True

            asGrid.Row = 3

            asGrid.CellFontBold = True

            asGrid.Row = 4

            asGrid.CellFontBold = True

            asGrid.Col = 4
            asGrid.Row = 0

            asGrid.CellFontBold = True

            asGrid.Row = 1

            asGrid.CellFontBold = True

            asGrid.Row = 2

            asGrid.CellFontBold = True

            asGrid.Row = 3

            asGrid.CellFontBold = True

            asGrid.Row = 4

            asGrid.CellFontBold = True

            asGrid.Col = 5
            asGrid.Row = 0

            asGrid.CellFontBold = True

            asGrid.Row = 1

            asGrid.CellFontBold = True

            asGrid.Row = 2

            asGrid.CellFontBold = True

            asGrid.Row = 3

            asGrid.CellFontBold = True

            asGrid.Row = 4

            asGrid.CellFontBold = True
            ' The screen rectangles of the sender box and its form give the box's bottom-left
            ' corner relative to the form, in pixels.
            PmsUtl.GetWindowRect(sender.Handle.ToInt32(), rct)
            PmsUtl.GetWindowRect(sender.FindForm.Handle.ToInt32, rct1)

            'Use the rectangle to position your window!
            frmTop = rct.bottom - rct1.Top
            frmLeft = rct.Left - rct1.Left
            Wid = Compatibility.VB6.Support.PixelsToTwipsX(sender.Width) / Compatibility.VB6.Support.TwipsPerPixelX()
            Plength = Val(tVal) / Compatibility.VB6.Support.TwipsPerPixelX()
            frmTLeft = frmLeft * Compatibility.VB6.Support.TwipsPerPixelX()
            frmRight = Compatibility.VB6.Support.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - 3100
            frmTTop = frmTop * Compatibility.VB6.Support.TwipsPerPixelX()
            frmBottom = Compatibility.VB6.Support.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - 2950

            ' Places the panel slightly left of and just below the text box, offset by 150 and 25.
            PmsUtl.SetWindowPos(FrameContainer.Handle.ToInt32(), 0, frmLeft - 150, frmTop - 25, 380, 200, &H20)


            FrameContainer.Visible = True
            ' The twip-based size and position set here replace the SetWindowPos placement, so the
            ' panel ends up 4950 by 1200 twips at a fixed spot on the form.
            FrameContainer.Width = Compatibility.VB6.Support.TwipsToPixelsX(4950)
            FrameContainer.Height = Compatibility.VB6.Support.TwipsToPixelsY(1200)
            FrameContainer.Left = Compatibility.VB6.Support.TwipsToPixelsX(4560)
            FrameContainer.Top = Compatibility.VB6.Support.TwipsToPixelsY(3640)

        End If

    End Sub

End Module
