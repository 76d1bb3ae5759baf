' Two routines serve an order form. The first fills a small pop-up grid with the latest company
' order line for the current party and product: quantity plus free, rate, order number and date.
' It then moves the panel near the text box. The second fills labels with a product's stock
' figures over a date window: positive stock, minimum and maximum, the shortfall to maximum,
' opening stock, sales, other issues, purchases and other receipts. Both use On Error Resume Next,
' so a failing step is skipped and whatever was already filled stays shown.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Imports Microsoft.Office.Interop
Imports System.Xml.XPath
Imports System.Windows.Forms
#Disable Warning BC42105, BC42107, BC42353

Partial Module Sk_ModOrder
    ''' <summary>
    ''' Acts as a toggle for the order pop-up. If the panel is open, it closes it; otherwise it
    ''' rebuilds the grid layout and fills it from the database. It exits early when the party code
    ''' in frm.Text6 is empty or Pno1 is zero, leaving only the captions.
    ''' </summary>
    Public Sub asLoadSaleQtyF2_ORD_New(ByRef frm As Object, ByRef FrameContainer As Panel, ByRef asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef fld As String, ByRef sender As System.Windows.Forms.TextBox, ByRef Pno1 As Integer)
        ' Any failing statement, such as a Null field or a date that cannot be converted, is
        ' skipped, so the grid can end up partly filled instead of raising an error.
        On Error Resume Next

        Dim aRow, aCol, bRow, bCol As Short
        Dim fno4, fno1, rno1, lno1, sno1, CHALNO As Integer
        Dim boh, boL As Double
        Dim TOP1, LEFT1, WIDTH1, HEIGHT1, PARH1, PARL1, PARW1 As Short
        Dim FLDDATA As String = String.Empty
        Dim qrystr As String = String.Empty
        Dim P_NO, fldno As Integer
        Dim pname As String
        Dim FinalQty As String = String.Empty

        Dim dt As Date
        Dim FR As Short

        Dim PHID As Object
        Dim PLID As Object
        Dim ph As Object
        Dim pl As Object
        Dim PWID As Object
        Dim PW As Object
        Dim PWD As Object
        Dim ph1 As Object
        Dim pl1 As Object

        Dim RSS As New ADODB.Recordset
        Dim FoundRow, FoundCol As Integer

        Dim r As PmsUtl.RECT
        Dim PARENTREC As PmsUtl.RECT

        ' A second press while the panel is shown only hides it, which lets the same key open and
        ' close the pop-up.
        If FrameContainer.Visible = True Then FrameContainer.Visible = False : Exit Sub

        ' Setting the grid to zero rows and columns clears the previous product's text before it
        ' is rebuilt as 2 rows by 7 columns. Columns 0 to 2 hold caption, colon and value for the
        ' left half, column 3 is a narrow spacer, and columns 4 to 6 repeat the pattern for the
        ' right half.
        asGrid.Rows = 0
        asGrid.Cols = 0

        asGrid.Cols = 7
        asGrid.Rows = 2

        asGrid.set_TextMatrix(0, 0, "Qty + Free ")
        asGrid.set_ColWidth(0, 1200)

        asGrid.set_TextMatrix(0, 1, ":")
        asGrid.set_ColWidth(1, 150)

        asGrid.set_TextMatrix(0, 2, "")
        asGrid.set_ColWidth(2, 1000)

        asGrid.set_TextMatrix(0, 3, "")
        asGrid.set_ColWidth(3, 100)

        asGrid.set_TextMatrix(0, 4, "Rate ")
        asGrid.set_ColWidth(4, 1200)

        asGrid.set_TextMatrix(0, 5, ":")
        asGrid.set_ColWidth(5, 150)

        asGrid.set_TextMatrix(0, 6, "")
        asGrid.set_ColWidth(6, 1000)

        asGrid.set_ColAlignment(6, 1)

        asGrid.set_TextMatrix(1, 0, "Ord No.")
        asGrid.set_TextMatrix(1, 1, ":")
        asGrid.set_TextMatrix(1, 2, "")
        asGrid.set_TextMatrix(1, 3, "")
        asGrid.set_TextMatrix(1, 4, "Ord Date")
        asGrid.set_TextMatrix(1, 5, ":")
        asGrid.set_TextMatrix(1, 6, "")
        ' The visible case has already exited above, so the lookup runs every time this line is
        ' reached.
        If FrameContainer.Visible = False Then
            'UPGRADE_WARNING: Couldn't resolve default property of object frm.Text6.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            FLDDATA = frm.Text6.Text

            If FLDDATA = "" Then Exit Sub
            If Pno1 = 0 Then Exit Sub

            P_NO = Pno1
            Dim dtrParameter() As System.Data.DataRow
            FR = 0
            ' FR comes from the QtyDetailOnF2 parameter row. A missing row or a stored zero leaves
            ' it at the default of 1.
            dtrParameter = GetParameter2DataTable("fieldname1='QtyDetailOnF2'", False, 0, False)


            If dtrParameter.Length > 0 Then
                FR = CShort(dtrParameter(0)("fieldvalue1").ToString)
            End If
            If FR = 0 Then FR = 1

            ' The party code and product number go into the SQL as numbers. The rows are sorted
            ' newest date first, so the current record is the latest order line for this party and
            ' product.
            qrystr = "select 'PurOrd' AS iType,s.sno,s.[date],s.pcode,sd.quantity,sd.free,sd.rate,sd.amount from companyorder s inner join companyorderdetail sd on s.sno=sd.sno where s.pcode =" & Trim(Str(FLDDATA)) & " and sd.pno1=" & Trim(Str(P_NO)) & " order by s.[date] desc"

            mytemp = Db.OpenRecordset(qrystr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' Only the first, most recent row is read. With no matching order the value cells keep
            ' the empty text set above.
            If mytemp.RecordCount > 0 Then
                FinalQty = ""
                ' Builds quantity and free as text. For example, quantity 10 with free 2 gives
                ' "10+2", and an empty free gives just "10". A free value of "0" is not empty, so
                ' it still gives "10+0".
                If mytemp.Fields("quantity").Value.ToString.Length > 0 Then FinalQty = Val(FinalQty) + Val(mytemp.Fields("quantity").Value)
                If mytemp.Fields("free").Value.ToString.Trim.Length > 0 Then FinalQty = FinalQty & "+" & mytemp.Fields("free").Value.ToString
                asGrid.set_TextMatrix(0, 2, FinalQty)
                asGrid.set_TextMatrix(0, 6, DecimalUpto24Num(Val(mytemp.Fields("rate").Value.ToString)))
                asGrid.set_TextMatrix(1, 2, CStr(mytemp.Fields("sno").Value))
                ' The order date is shown as day, month and year with two-digit day and month.
                asGrid.set_TextMatrix(1, 6, Format(CDate(mytemp.Fields("date").Value), "dd/MM/yyyy"))

            End If

            ' In the flex grid, alignment 1 is left-centre and 7 is right-centre, so captions sit
            ' left and values sit right.
            asGrid.set_ColAlignment(0, 1)
            asGrid.set_ColAlignment(1, 1)
            asGrid.set_ColAlignment(4, 1)
            asGrid.set_ColAlignment(2, 7)
            asGrid.set_ColAlignment(6, 7)

            asGrid.Cols = 0
            asGrid.Rows = 0
            asGrid.CellFontBold = True
            asGrid.Rows = 1
            asGrid.CellFontBold = True
            asGrid.Rows = 2
            asGrid.CellFontBold = True
            asGrid.Rows = 3
            asGrid.CellFontBold = True
            asGrid.Rows = 4
            asGrid.CellFontBold = True
            asGrid.Cols = 1
            asGrid.Rows = 0
            asGrid.CellFontBold = True
            asGrid.Rows = 1
            asGrid.CellFontBold = True
            asGrid.Rows = 2
            asGrid.CellFontBold = True
            asGrid.Rows = 3
            asGrid.CellFontBold = True
            asGrid.Rows = 4
            asGrid.CellFontBold = True
            asGrid.Cols = 4
            asGrid.Rows = 0
            asGrid.CellFontBold = True
            asGrid.Rows = 1
            asGrid.CellFontBold = True
            asGrid.Rows = 2
            asGrid.CellFontBold = True
            asGrid.Rows = 3
            asGrid.CellFontBold = True
            asGrid.Rows = 4
            asGrid.CellFontBold = True
            asGrid.Cols = 5
            asGrid.Rows = 0
            asGrid.CellFontBold = True
            asGrid.Rows = 1
            asGrid.CellFontBold = True
            asGrid.Rows = 2
            asGrid.CellFontBold = True
            asGrid.Rows = 3
            asGrid.CellFontBold = True
            asGrid.Rows = 4
            asGrid.CellFontBold = True
            ' GetWindowRect returns screen pixels for the text box and its form. The differences
            ' give the box's bottom edge and left edge relative to the form. For example, a box
            ' bottom at 420 with the form top at 100 gives PHID 320.
            GetWindowRect(sender.Handle.ToInt32, r)
            GetWindowRect(sender.FindForm.Handle.ToInt32, PARENTREC)

            PHID = r.bottom - PARENTREC.Top
            PLID = r.Left - PARENTREC.Left


            PW = Compatibility.VB6.PixelsToTwipsX(sender.Width) / Compatibility.VB6.TwipsPerPixelX()

            PWID = Val(PWD) / Compatibility.VB6.TwipsPerPixelX()

            ph = PLID * Compatibility.VB6.TwipsPerPixelX()
            pl = Compatibility.VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - 3100

            pl1 = PHID * Compatibility.VB6.TwipsPerPixelX()
            ph1 = Compatibility.VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - 2950

            Dim Hwnd As Integer
            ' Flag 32 with an insert-after handle of 0 places the panel at the top of the z-order,
            ' 150 pixels left of and 25 pixels above the computed point. The assignments that
            ' follow then set its size and position in twips. At 15 twips per pixel, 4950 by 1200
            ' twips becomes 330 by 80 pixels.
            SetWindowPos(FrameContainer.Handle.ToInt32, 0, PLID - 150, PHID - 25, 380, 200, 32)
            FrameContainer.Visible = True
            FrameContainer.Width = Compatibility.VB6.TwipsToPixelsX(4950)
            FrameContainer.Height = Compatibility.VB6.TwipsToPixelsY(1200)
            FrameContainer.Left = Compatibility.VB6.TwipsToPixelsX(4560)
            FrameContainer.Top = Compatibility.VB6.TwipsToPixelsY(3640)

        End If
        ' Locals are released once the pop-up has been drawn.
        ph1 = Nothing : pl1 = Nothing : pl = Nothing : ph = Nothing
        PWID = Nothing : PWD = Nothing : PW = Nothing : PLID = Nothing : PHID = Nothing
        FinalQty = Nothing : P_NO = Nothing : FLDDATA = Nothing : PARENTREC = Nothing
        qrystr = Nothing : FR = Nothing : RSS = Nothing
        FoundRow = Nothing : FoundCol = Nothing : r = Nothing
    End Sub
    ''' <summary>
    ''' Fills the stock labels for one product and always returns Nothing. The product is Pno1 when
    ''' it is non-zero; otherwise it is the RowData of the grid's current row. The window end and
    ''' start are written to cdt1 and cdt2, which are declared outside this routine and stay set
    ''' after it returns.
    ''' </summary>
    Function OrderFlash(ByVal SK_FrmOrder As SK_FrmOrder, Optional ByRef Pno1 As Integer = 0)
        On Error Resume Next

        Dim DT2, TODT As Date
        Dim DayDiff As Integer
        Dim SQL As String = String.Empty
        Dim OpeningStock As Double
        Dim Myrec1, Myrec2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim P_No As Integer
        Dim Cn As New ADODB.Connection

        Cn.Open(ADOStrcnn)
        Dim ss1, ss2, ss3, ss4 As Double
        Dim UnderLevel As String = String.Empty
        Dim las, reo As Double
        Dim PNAME As String = String.Empty

        ' Seek further down needs this index on the product table so the lookup matches by product
        ' number.
        Mytable8.Index = "product1"
        Dim pqty As Double
        Dim mymin, mymax As Double
        Dim mytemp2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Mymemo As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Asqlstr As String
        Dim asRow As Integer

        asRow = SK_FrmOrder.MSHFlexGrid1.Row
        If Pno1 <> 0 Then
            P_No = Pno1
        Else
            P_No = SK_FrmOrder.MSHFlexGrid1.get_RowData(asRow)
        End If
        pqty = 0.0#
        ' Only positive stock rows are summed. For example, rows of 5, -2 and 3 give 8.
        SQL = "select sum(quantity) as ass  from stock where pno1 =" & P_No.ToString.Trim & " and quantity > 0"

        Myrec1 = Db.OpenRecordset(SQL, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrec1.RecordCount > 0 Then
            ' A sum over no rows returns a Null field, and this check keeps pqty at 0 in that
            ' case.
            If Not IsDBNull(Myrec1.Fields("ass").Value) Then pqty = CDbl(Myrec1.Fields("ass").Value)
        Else
            pqty = 0.0#
        End If
        SK_FrmOrder.Label20.Text = pqty
        Mytable8.Seek("=", P_No)
        mymin = 0
        mymax = 0
        ' A product with no row in the table shows a minimum and maximum of 0.00.
        If Not Mytable8.NoMatch Then
            mymin = CDbl(Mytable8.Fields("minimum").Value)
            mymax = CDbl(Mytable8.Fields("maximum").Value)
        End If
        SK_FrmOrder.Label21.Text = Format(mymin, "#######0.00")
        SK_FrmOrder.Label22.Text = Format(mymax, "#######0.00")
        ' Shows how far stock is below the maximum. A maximum of 50 with stock of 32 shows 18.00;
        ' stock of 60 shows "0".
        If Val(mymax - pqty) > 0 Then
            SK_FrmOrder.Label23.Text = Format(Val(mymax - pqty), "########0.00")
        Else
            SK_FrmOrder.Label23.Text = "0"
        End If
        TODT = Format(CDate(SK_FrmOrder.MaskEdBox1.Text), "dd/MM/yyyy")
        DT2 = Format(CDate(SK_FrmOrder.MaskEdBox2.Text), "dd/MM/yyyy")
        DayDiff = Val(SK_FrmOrder.Text3.Text)
        If IsDBNull(DT2) Then
            cdt2 = TODT
        Else
            cdt2 = DT2
        End If
        ' The window ends at the second date box and runs back by the day count in Text3. A count
        ' of zero or less falls back to 30 days, so a count of 10 starts the window ten days
        ' before its end.
        If DayDiff > 0 Then
            cdt1 = DateAdd(DateInterval.Day, -DayDiff, CDate(cdt2))
        Else
            cdt1 = DateAdd(DateInterval.Day, -30, CDate(cdt2))
        End If

        OpeningStock = 0
        OpeningStock = ReturnOpeningStock(CInt(P_No), cdt1, G_Con, "", "")
        SK_FrmOrder.Label29.Text = OpeningStock
        'end opening
        ss1 = OpeningStock
        'start issue
        OpeningStock = 0
        Dim SQlstr As String = String.Empty

        ' Access date literals are built by reading the text of cdt1 and cdt2 as day first.
        ' Characters 4 and 5 become the month, 1 and 2 the day, and 7 to 10 the year, so "05/03/…"
        ' turns into "#03-05-…#". This depends on the date text having two-digit day and month in
        ' that order.
        SQlstr = "select sum(quantity) as ss from saledetail where invno in (select sale.invno from sale where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "#) and pno1= " & LTrim(RTrim(Str(P_No))) & ""

        Mymemo = Db.OpenRecordset(SQlstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' A Null sum, meaning no sales in the window, is shown as 0.
        If Not IsDBNull(Mymemo.Fields("ss").Value) Then
            OpeningStock = Mymemo.Fields("ss").Value
        Else
            OpeningStock = 0
        End If
        SK_FrmOrder.Label27.Text = OpeningStock
        'End issue
        ss2 = OpeningStock
        'start receive
        OpeningStock = 0

        ' Label30 shows the issues from ReturnIssueStock minus the sales counted above. For
        ' example, 40 issued with 25 sold shows 15.
        OpeningStock = ReturnIssueStock(CInt(P_No), cdt1, cdt2)
        SK_FrmOrder.Label30.Text = OpeningStock - ss2
        ss3 = OpeningStock - ss2
        'end receive
        OpeningStock = 0
        'start receive

        SQL = "Select sum(qtybilled) As ss from purchasedetail where sno In (Select purchase.sno from purchase where sdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# And #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "#) And pno1= " & LTrim(RTrim(Str(P_No))) & ""

        ' The query built above sums qtybilled for purchases dated inside the window. The result
        ' goes to Label28 and is kept in ss4 for the receipts split below.
        Mymemo = Db.OpenRecordset(SQL, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(Mymemo.Fields("ss").Value) Then
            OpeningStock = CDbl(Mymemo.Fields("ss").Value)
        Else
            OpeningStock = 0
        End If
        SK_FrmOrder.Label28.Text = OpeningStock
        ss4 = OpeningStock
        'end receive
        OpeningStock = 0

        ' Label31 shows the receipts from ReturnReceiveStock minus purchases. For example, 70
        ' received with 50 purchased shows 20.
        OpeningStock = ReturnReceiveStock(CInt(P_No), cdt1, cdt2)
        SK_FrmOrder.Label31.Text = OpeningStock - ss4
        las = OpeningStock - ss4
        OpeningStock = 0

        ' Locals are reset before returning, and the function's own result is set to Nothing.
        DayDiff = Nothing : DT2 = Nothing : TODT = Nothing
        mymax = Nothing : mymin = Nothing
        SQL = Nothing : Asqlstr = Nothing : pqty = Nothing
        Myrec1 = Nothing : Myrec2 = Nothing : P_No = Nothing
        ss1 = Nothing : ss2 = Nothing : ss3 = Nothing : ss4 = Nothing
        las = Nothing : UnderLevel = Nothing : reo = Nothing
        PNAME = Nothing : Mymemo = Nothing
        OrderFlash = Nothing
    End Function
End Module
