' Two of the three routines show a multi-column picker of batches for one product. The picker is
' filled from that product's past purchase or sale lines for a given party code. When no such
' lines exist, it falls back to current stock batches, and the chosen row's expiry, MRP, scheme,
' rate and discount are copied into the caller's replace form. The third routine adds a quantity
' to a matching Stock batch row, or inserts a new row. Both picker routines follow the same order:
' place the picker beside the name box, bind a static ADODB recordset to the grid, label the
' columns, show it modally, then read Text2 and the grid row. Every routine runs under On Error
' Resume Next, so a failing step is skipped and the code carries on.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module SK_ModReplaceInOut
    ''' <summary>
    ''' Purchase-history picker. P_Nbox supplies the search text and receives the picked text.
    ''' P_Sbox gets focus after a pick, and P_ESCBox gets focus after a cancel only when it is a
    ''' TextBox. The caller's form fields are written directly, and no value is assigned to the
    ''' function result.
    ''' </summary>
    Public Function Sk_RplInPurReturnSelectionwindow(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef P_Nbox As Control, ByRef P_Pno As Object, ByRef P_PCODE As Object, ByRef G_Con As ADODB.Connection, ByRef P_Sbox As Control, Optional ByRef P_ESCBox As Object = Nothing)
        On Error Resume Next
        Dim Msrow As Integer
        Dim Serial_no As Integer
        Dim xRow As Integer
        Dim VRecCount As Integer
        Dim fd1 As Integer
        Dim MulColForm As SK_FrmMulticolSelection
        MulColForm = New SK_FrmMulticolSelection
        Dim wTop As Object
        Dim wleft As Object
        Dim wbottom As Object
        Dim Wright As Object
        Dim wBottomBox As Object, wRightBox As Object
        Dim r As RECT
        Dim MulRs As Recordset
        ' Text1 and Text2 are cleared before showing so nothing from an earlier use is read back.
        ' Since Val("") is 0, an empty Text2 after the dialog counts as a pick.
        MulColForm.Text1.Text = ""
        MulColForm.Text2.Text = ""
        MulColForm.Label1.Text = P_Nbox.Text
        With MulColForm
            .Label10.Text = "PRODUCT PURCHASE DETAIL TO COMPANY/SUPPLIER"
            ' GetWindowRect gives screen pixels. Scaling them to twips lets them be compared with
            ' the screen height converted by PixelsToTwipsY; for example, a top of 500 px at 15
            ' twips per pixel becomes 7500.
            Call GetWindowRect(P_Nbox.Handle.ToInt32, r)
            wTop = r.Top * TwipsPerPixelY()
            wleft = r.Left * TwipsPerPixelX()
            wbottom = r.bottom * TwipsPerPixelX()
            Wright = r.Right * TwipsPerPixelX()
            wBottomBox = wleft + MulColForm.Width
            wRightBox = wTop + MulColForm.Height
            ' wRightBox holds the picker's projected bottom edge (top plus height). If that passes
            ' the screen bottom, the picker is raised so its bottom lines up with the box's
            ' bottom.
            If wRightBox > PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                wTop = wbottom - MulColForm.Height
            End If
            MulColForm.Top = wTop
            MulColForm.Left = wleft - 1000
            .MSHFlexGrid1.Clear()
            ' With one fixed row, two rows leave a header and a single data row before binding.
            ' Eleven columns match the eleven fields selected below.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 11
            .MSHFlexGrid1.FixedRows = 1
            MulRs = New Recordset
            ' Purchase header and detail are joined on Sno and filtered by product number and
            ' party code. Both are compared through Val, with single quotes doubled in the
            ' literals. Column order matters, because later code reads by position: 0 batch, 1
            ' expiry, 2 qty, 3 free, 4 rate, 5 discount, 6 tax, 7 MRP, 8 scheme, 9 Sno, 10 date. A
            ' static cursor is used because ADO reports a real RecordCount for it.
            MulRs.Open("Select purchasedetail.Batchno,Format(purchasedetail.Expdate,'MM/yyyy'),purchasedetail.qtybilled,purchasedetail.qtyfree,Format(purchasedetail.purchaserate,'########0.00') As Prate,Format(purchasedetail.discountper,'########0.00') As Disper,purchasedetail.taxper As tax,Format(purchasedetail.mrp,'########0.00') As mrp,purchasedetail.scheme,purchasedetail.Sno as Sno,Format(purchase.sdate,'dd/MM/yyyy') As sdate From purchase INNER JOiN purchasedetail On purchase.Sno = purchasedetail.Sno Where purchasedetail.Sno = purchase.Sno And Val(purchasedetail.Pno1) = '" & Replace(P_Pno & "", "'", "''") & "' and Val(purchase.Pcode) = '" & Replace(P_PCODE & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
            VRecCount = MulRs.RecordCount
            ' fd1 records which source filled the grid: 1 for purchases, 2 for stock, 0 for
            ' neither. Only the zero test below reads it.
            If VRecCount > 0 Then
                .MSHFlexGrid1.Recordset = MulRs
                fd1 = 1
            Else
                fd1 = 0
            End If
            MulRs.Close()
            If fd1 = 0 Then
                ' The stock fallback pads constant columns ('0' free, '0.00' discount, blank
                ' scheme, invoice number and date) so the grid keeps the same eleven-column
                ' layout. Because column 9 is blank, a stock row never copies its rate into
                ' Text22.
                MulRs.Open("Select Stock.Batchno,Format(Stock.Expdate,'MM/yyyy'),Stock.Quantity,'0' As Free,Format(Stock.salerate,'########0.00') As Srate,'0.00' As Disper,Product.Saletax As Taxper,Format(Stock.mrp,'########0.00') As Mrp,'' As Scheme,'' As Invno,'' As Invdate From Stock INNER JOIN Product On Stock.Pno1 = Product.Pno1 Where Val(Stock.Pno1) = '" & Replace(P_Pno & "", "'", "''") & "' Order By Stock.Batchno", G_Con, CursorTypeEnum.adOpenStatic)
                VRecCount = MulRs.RecordCount
                If VRecCount > 0 Then
                    .MSHFlexGrid1.Recordset = MulRs
                    fd1 = 2
                End If
                MulRs.Close()
                ' The title switches to the stock heading whenever the fallback runs, even if
                ' stock is empty too.
                .Label10.Text = "PRODUCT STOCK DETAIL"
            End If
            ' When both queries return nothing, no dialog is shown and the caller's fields are
            ' left as they were.
            If VRecCount > 0 Then
                ' Alignment code 1 is left-centre and 7 is right-centre in the MSHFlexGrid
                ' alignment constants. Header cells are all left-centre.
                .MSHFlexGrid1.set_TextMatrix(0, 0, "BATCH NO")
                .MSHFlexGrid1.set_ColWidth(0, 2000)
                .MSHFlexGrid1.set_ColAlignment(0, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 1, "EXP DATE")
                .MSHFlexGrid1.set_ColWidth(1, 1150)
                .MSHFlexGrid1.set_ColAlignment(1, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 2, "QTY")
                .MSHFlexGrid1.set_ColWidth(2, 1000)
                .MSHFlexGrid1.set_ColAlignment(2, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 3, "FREE")
                .MSHFlexGrid1.set_ColWidth(3, 700)
                .MSHFlexGrid1.set_ColAlignment(3, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 4, "PRATE")
                .MSHFlexGrid1.set_ColWidth(4, 1000)
                .MSHFlexGrid1.set_ColAlignment(4, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 5, "DIS%")
                .MSHFlexGrid1.set_ColWidth(5, 700)
                .MSHFlexGrid1.set_ColAlignment(5, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 6, "TAX")
                .MSHFlexGrid1.set_ColWidth(6, 1500)
                .MSHFlexGrid1.set_ColAlignment(6, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 7, "MRP")
                .MSHFlexGrid1.set_ColWidth(7, 1000)
                .MSHFlexGrid1.set_ColAlignment(7, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(7, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 8, "SCHEME")
                .MSHFlexGrid1.set_ColWidth(8, 1500)
                .MSHFlexGrid1.set_ColAlignment(8, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(8, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 9, "SNO")
                .MSHFlexGrid1.set_ColWidth(9, 1200)
                .MSHFlexGrid1.set_ColAlignment(9, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(9, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 10, "SDATE")
                .MSHFlexGrid1.set_ColWidth(10, 1200)
                .MSHFlexGrid1.set_ColAlignment(10, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(10, 1)
                Call Sk_Resetgridtext(MulColForm.MSHFlexGrid1, MulColForm.Label1.Text, 0, 0)
                ' About twelve data rows fit below the header. Rows includes the header, so 20
                ' rows gives "7 MORE RECORDS".
                If .MSHFlexGrid1.Rows > 13 Then
                    .Label2.Visible = True
                    .Label3.Visible = True
                    Msrow = .MSHFlexGrid1.Rows - 13
                    .Label3.Text = Msrow & " MORE RECORDS"
                End If
                ' Modal call: this routine continues only after the picker closes, then reads
                ' Text1, Text2 and the grid's current Row.
                .ShowDialog()
                ' A zero or empty Text2 is taken as a selection, and any non-zero value as a
                ' cancel.
                If Val(.Text2.Text) = 0 Then
                    P_Sbox.Focus()
                    P_Nbox.Text = .Text1.Text
                    Serial_no = .MSHFlexGrid1.Row
                    ' The mask is removed before the text is cleared and a new mask applied. This
                    ' lets the previous content be wiped whatever the old mask was. The new mask
                    ' is day/month/year or month/year, depending on pms.UseDateInDMY.
                    SK_FrmReplaceInOut.MaskEdBox2.Mask = ""
                    SK_FrmReplaceInOut.MaskEdBox2.Text = ""
                    SK_FrmReplaceInOut.MaskEdBox2.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
                    SK_FrmReplaceInOut.Text22.Text = ""
                    ' Serial_no is the grid row the picker left selected. Columns 1, 7 and 8
                    ' supply expiry, MRP and scheme.
                    SK_FrmReplaceInOut.MaskEdBox2.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 1)
                    SK_FrmReplaceInOut.Text4.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 7)
                    SK_FrmReplaceInOut.Text8.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 8)
                    ' Column 9 holds Sno only for purchase rows. Only then is the row's rate
                    ' (column 4) copied; otherwise Text22 stays empty from the clearing above.
                    If LTrim(RTrim(.MSHFlexGrid1.get_TextMatrix(Serial_no, 9))) <> "" Then
                        SK_FrmReplaceInOut.Text22.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 4)
                    End If
                    SK_FrmReplaceInOut.Text11.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 5)
                Else
                    If TypeOf P_ESCBox Is TextBox Then
                        P_ESCBox.Focus()
                    End If
                End If
            End If
        End With
        ' The picker is closed here on every path, including when no dialog was shown. The resets
        ' below return locals to zero or Nothing.
        MulColForm.Close()
        Msrow = Nothing
        Serial_no = Nothing
        VRecCount = Nothing
        fd1 = Nothing
        wRightBox = Nothing
        wBottomBox = Nothing
        Wright = Nothing
        wbottom = Nothing
        wleft = Nothing
        wTop = Nothing
        r = Nothing
        MulRs = Nothing
    End Function
    ''' <summary>
    ''' Sale-history picker with the same flow as the purchase version. The differences are a
    ''' horizontal screen check, an expiry format that follows pms.UseDateInDMY, and a master
    ''' discount that can override the row discount.
    ''' </summary>
    Public Function Sk_RplInSelectionwindow(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef P_Nbox As Control, ByRef P_Pno As Object, ByRef P_PCODE As Object, ByRef G_Con As ADODB.Connection, ByRef P_Sbox As Control, Optional ByRef P_ESCBox As Object = Nothing)
        On Error Resume Next
        Dim Msrow As Integer
        Dim Serial_no As Integer
        Dim xRow As Integer
        Dim VRecCount As Integer
        Dim fd1 As Integer
        Dim MulColForm As SK_FrmMulticolSelection
        MulColForm = New SK_FrmMulticolSelection
        Dim wTop As Object
        Dim wleft As Object
        Dim wbottom As Object
        Dim Wright As Object
        Dim wBottomBox As Object, wRightBox As Object
        Dim r As RECT
        Dim MulRs As Recordset
        MulColForm.BringToFront()
        MulColForm.Text1.Text = ""
        MulColForm.Text2.Text = ""
        MulColForm.Label1.Text = P_Nbox.Text
        With MulColForm
            .Label10.Text = "PRODUCT SALE DETAIL TO PARTY"
            Call GetWindowRect(P_Nbox.Handle.ToInt32, r)
            ' Here the rectangle values are used as returned, without the twips scaling done in
            ' the purchase version.
            wTop = r.Top
            wleft = r.Left
            wleft = r.Left_Renamed
            wbottom = r.bottom
            Wright = r.Right
            wBottomBox = wleft + MulColForm.Width
            wRightBox = wTop + MulColForm.Height
            ' If the left edge lies beyond the screen width, the picker is shifted so its right
            ' edge lines up with the box's right edge.
            If wleft > PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
                wleft = Wright - MulColForm.Width
            End If
            If wRightBox > PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                wTop = wbottom - MulColForm.Height
            End If
            MulColForm.Top = wTop
            MulColForm.Left = wleft
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 11
            .MSHFlexGrid1.FixedRows = 1
            MulRs = New Recordset
            ' Sale header and detail are joined on Invno, filtered by product and party code. The
            ' expiry format matches the mask chosen later from pms.UseDateInDMY. Column 9 is the
            ' invoice number, so a sale row is recognised by a non-blank column 9.
            MulRs.Open("Select Saledetail.Batchno,Format(Saledetail.Expdate,'" & If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy") & "'),Saledetail.Quantity,Saledetail.freequantity,Format(Saledetail.rate,'########0.00') As rate,Format(Saledetail.discountper,'########0.00') As Disper,Saledetail.taxper As tax,Format(Saledetail.mrp,'########0.00') As mrp,Saledetail.scheme,Saledetail.invno as invno,Format(Sale.Invdate,'dd/MM/yyyy') As Invdate From Sale INNER JOiN Saledetail On Sale.Invno = Saledetail.Invno Where Saledetail.Invno = Sale.Invno And Val(Saledetail.Pno1) = '" & Replace(P_Pno & "", "'", "''") & "' and Val(Sale.Pcode) = '" & Replace(P_PCODE & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
            VRecCount = MulRs.RecordCount
            If VRecCount > 0 Then
                .MSHFlexGrid1.Recordset = MulRs
                fd1 = 1
            Else
                fd1 = 0
            End If
            MulRs.Close()
            If fd1 = 0 Then
                ' The same padded stock fallback as the purchase version, with the expiry format
                ' following the date setting.
                MulRs.Open("Select Stock.Batchno,Format(Stock.Expdate,'" & If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy") & "'),Stock.Quantity,'0' As Free,Format(Stock.salerate,'########0.00') As Srate,'0.00' As Disper,Product.Saletax As Taxper,Format(Stock.mrp,'########0.00') As Mrp,'' As Scheme,'' As Invno,'' As Invdate From Stock INNER JOIN Product On Stock.Pno1 = Product.Pno1 Where Val(Stock.Pno1) = '" & Replace(P_Pno & "", "'", "''") & "' Order By Stock.Batchno", G_Con, CursorTypeEnum.adOpenStatic)
                VRecCount = MulRs.RecordCount
                If VRecCount > 0 Then
                    .MSHFlexGrid1.Recordset = MulRs
                    fd1 = 2
                End If
                MulRs.Close()
                .Label10.Text = "PRODUCT STOCK DETAIL"
            End If
            If VRecCount > 0 Then
                .MSHFlexGrid1.set_TextMatrix(0, 0, "BATCH NO")
                .MSHFlexGrid1.set_ColWidth(0, 2000)
                .MSHFlexGrid1.set_ColAlignment(0, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 1, "EXP DATE")
                .MSHFlexGrid1.set_ColWidth(1, 1100)
                .MSHFlexGrid1.set_ColAlignment(1, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 2, "QTY")
                .MSHFlexGrid1.set_ColWidth(2, 1000)
                .MSHFlexGrid1.set_ColAlignment(2, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 3, "FREE")
                .MSHFlexGrid1.set_ColWidth(3, 700)
                .MSHFlexGrid1.set_ColAlignment(3, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 4, "RATE")
                .MSHFlexGrid1.set_ColWidth(4, 1000)
                .MSHFlexGrid1.set_ColAlignment(4, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 5, "DIS%")
                .MSHFlexGrid1.set_ColWidth(5, 700)
                .MSHFlexGrid1.set_ColAlignment(5, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 6, "TAX")
                .MSHFlexGrid1.set_ColWidth(6, 1500)
                .MSHFlexGrid1.set_ColAlignment(6, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 7, "MRP")
                .MSHFlexGrid1.set_ColWidth(7, 1000)
                .MSHFlexGrid1.set_ColAlignment(7, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(7, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 8, "SCHEME")
                .MSHFlexGrid1.set_ColWidth(8, 1500)
                .MSHFlexGrid1.set_ColAlignment(8, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(8, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 9, "INV NO")
                .MSHFlexGrid1.set_ColWidth(9, 1200)
                .MSHFlexGrid1.set_ColAlignment(9, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(9, 1)
                .MSHFlexGrid1.set_TextMatrix(0, 10, "INV DATE")
                .MSHFlexGrid1.set_ColWidth(10, 1200)
                .MSHFlexGrid1.set_ColAlignment(10, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(10, 1)
                Call Sk_Resetgridtext(MulColForm.MSHFlexGrid1, MulColForm.Label1.Text, 0, 0)
                If .MSHFlexGrid1.Rows > 13 Then
                    .Label2.Visible = True
                    .Label3.Visible = True
                    Msrow = .MSHFlexGrid1.Rows - 13
                    .Label3.Text = Msrow & " MORE RECORDS"
                End If
                .ShowDialog()
                ' Same rule as the purchase picker: a zero or empty Text2 means a row was picked.
                If Val(.Text2.Text) = 0 Then
                    P_Sbox.Focus()
                    P_Nbox.Text = .Text1.Text
                    Serial_no = .MSHFlexGrid1.Row
                    SK_FrmReplaceInOut.MaskEdBox2.Mask = ""
                    SK_FrmReplaceInOut.MaskEdBox2.Text = ""
                    SK_FrmReplaceInOut.MaskEdBox2.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
                    SK_FrmReplaceInOut.Text22.Text = ""
                    SK_FrmReplaceInOut.MaskEdBox2.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 1)
                    SK_FrmReplaceInOut.Text4.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 7)
                    SK_FrmReplaceInOut.Text8.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 8)
                    ' Only rows from sale history carry an invoice number, so only they fill
                    ' Text22 with the row's rate.
                    If LTrim(RTrim(.MSHFlexGrid1.get_TextMatrix(Serial_no, 9))) <> "" Then
                        SK_FrmReplaceInOut.Text22.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 4)
                    End If
                    ' A positive master discount on the caller form wins over the row's DIS%
                    ' column. For example, txtmstrDisc "5" sets Text11 to "5", while "0" or blank
                    ' takes column 5 from the grid.
                    If Val(SK_FrmReplaceInOut.txtmstrDisc.Text) > 0 Then
                        SK_FrmReplaceInOut.Text11.Text = SK_FrmReplaceInOut.txtmstrDisc.Text
                    Else
                        SK_FrmReplaceInOut.Text11.Text = .MSHFlexGrid1.get_TextMatrix(Serial_no, 5)
                    End If
                Else
                    If TypeOf P_ESCBox Is TextBox Then
                        P_ESCBox.Focus()
                    End If
                End If
            End If
        End With
        MulColForm.Close()
        Msrow = Nothing
        Serial_no = Nothing
        VRecCount = Nothing
        fd1 = Nothing
        wRightBox = Nothing
        wBottomBox = Nothing
        Wright = Nothing
        wbottom = Nothing
        wleft = Nothing
        wTop = Nothing
        r = Nothing
        MulRs = Nothing
    End Function
    ''' <summary>
    ''' Adds P_Qty to the Stock row matching product number and trimmed batch, or inserts a new row
    ''' if none matches. It uses the shared pms.G_Con connection, not a passed connection. Rates on
    ''' a new row are written only when positive, and dates only when they parse.
    ''' </summary>
    Public Function Sk_AddtoStock(ByRef P_Pno As Object, ByRef P_Infocode As Object, ByRef P_Mrp As Object, ByRef P_PRATE As Object, ByRef P_SRATE As Object, _
                          ByRef P_Qty As Object, ByRef P_EXPDATE As Object, Optional ByRef P_Netrate As Integer = Nothing, _
                          Optional ByRef P_Traderate As Integer = Nothing, Optional ByRef P_INSTRATE As Integer = Nothing, Optional ByRef P_Entdate As Object = Nothing)
        On Error Resume Next
        Dim G_Qty As Double
        Dim G_tot As Double
        Dim VRecCount As Integer
        Dim Stk_rs As New Recordset
        Dim R_Infocode As String
        ' The batch is trimmed and its quotes doubled for the SQL literal. The insert also stores
        ' it trimmed, so the Trim(Batchno) lookup here finds it next time.
        R_Infocode = P_Infocode.ToString.Trim().Replace("'", "''")
        ' A static cursor with pessimistic locking gives a usable RecordCount and an editable row
        ' for the update or insert below.
        Stk_rs.Open("Select * From Stock Where Val(Pno1) = '" & Replace(P_Pno & "", "'", "''") & "' And Trim(Batchno) = '" & R_Infocode & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        VRecCount = Stk_rs.RecordCount
        If VRecCount > 0 Then
            ' Worked case: stored 40 plus P_Qty "10" gives 50. A negative P_Qty lowers the stock,
            ' and non-numeric text adds 0 because Val returns 0.
            G_Qty = Val(Stk_rs.Fields("Quantity").Value.ToString)
            G_tot = Val(G_Qty) + Val(P_Qty)
            Stk_rs.Fields("Quantity").Value = Val(G_tot)
            ' UpdateBatch with adAffectCurrent writes the changed quantity of the current record
            ' back to the database.
            Stk_rs.UpdateBatch(AffectEnum.adAffectCurrent)
            Stk_rs.UpdateBatch(AffectEnum.adAffectCurrent)
        Else
            ' New batch: the quantity is stored even when zero, while each rate field is filled
            ' only if its value is above zero.
            Stk_rs.AddNew()
            Stk_rs.Fields("Pno1").Value = P_Pno
            Stk_rs.Fields("batchno").Value = P_Infocode.ToString.Trim
            Stk_rs.Fields("Quantity").Value = Val(P_Qty)
            If Val(P_Mrp) > 0 Then
                Stk_rs.Fields("Mrp").Value = Val(P_Mrp)
            End If
            If Val(P_PRATE) > 0 Then
                Stk_rs.Fields("Purchaserate").Value = Val(P_PRATE)
            End If
            If Val(P_SRATE) > 0 Then
                Stk_rs.Fields("Salerate").Value = Val(P_SRATE)
            End If
            If Val(P_Netrate) > 0 Then
                Stk_rs.Fields("Netrate").Value = Val(P_Netrate)
            End If
            ' Entry and expiry dates are assigned only when non-blank and accepted by IsDate, so
            ' unparseable text leaves the field unassigned.
            If LTrim(RTrim(P_Entdate)) <> "" Then
                If IsDate(P_Entdate) Then
                    Stk_rs.Fields("Entdate").Value = P_Entdate
                End If
            End If
            If LTrim(RTrim(P_EXPDATE)) <> "" Then
                If IsDate(P_EXPDATE) Then
                    Stk_rs.Fields("Expdate").Value = P_EXPDATE
                End If
            End If
            If Val(P_Traderate) > 0 Then
                Stk_rs.Fields("Traderate").Value = Val(P_Traderate)
            End If
            If Val(P_INSTRATE) > 0 Then
                Stk_rs.Fields("Instrate").Value = Val(P_INSTRATE)
            End If
            ' Update commits the row started by AddNew. It is not reached on the existing-row
            ' path, which already committed through UpdateBatch.
            Stk_rs.Update()
        End If
        Stk_rs.Close()
        G_Qty = Nothing
        G_tot = Nothing
        VRecCount = Nothing
        Stk_rs = Nothing
    End Function
End Module
