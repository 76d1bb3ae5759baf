' Walks the user through a chain of selection dialogs on the shared SK_FrmCusparty form to choose
' a label printer, a print record, optional product levels, products and stock batches, then
' passes the chosen product numbers and batch values to one label-printing routine. After each
' Sk_LoadCusparty call the code reads the ticked rows of the form's grids (column 1 equal to 1)
' and closes the form before the next call, so loading, reading and closing must stay in that
' order. Each step's choices are joined into a comma-separated string that is spliced into the
' next SQL IN clause. When nothing is ticked in the product or stock grid, every listed row is
' taken instead. A non-zero PrintType skips the product dialog and uses ProductCode directly.
Partial Module PmsBarcode
    Public Sub BarCodeProductLebelSelection(Optional ByVal ProductCode As Integer = 0, Optional ByVal PrintType As Integer = 0)
        ' Any runtime error moves on to the next statement, so the empty-string and row-count
        ' checks below are the only points where the flow stops early.
        On Error Resume Next
        Dim SAddStr As Object
        Dim LevelNo As String
        Dim Bar_Print As String
        Dim Shtname As String
        Dim Str As Object
        Dim Caption1 As Object
        Dim PointerY As String
        Dim KeyStr As Object
        Dim Lbl_Select As Object
        Dim cnt As Object
        Dim tbright As Boolean
        Dim Saddstr1 As Object
        Dim Shtname1 As Object
        Dim Colwid1 As Object
        Dim Caption11 As Object
        Dim Saddstr2 As Object
        Dim Caption12 As Object
        Dim Saddstr3 As Object
        Dim Caption13 As Object
        Dim Caption As Object
        Dim ColWidth As Object
        Dim Width As Object
        Dim CN As New ADODB.Connection

        ' CN is handed to every dialog call, while the record-count check below runs on G_Con.
        CN.Open(ADOStrcnn)

        SAddStr = "select recordname from distributionparameter where recordname like 'LABEL%' order by recordname"
        ' Grid 1 of this dialog lists the fixed printer names after the leading "|SL|" marker, and
        ' grid 2 lists the LABEL print records from SAddStr.
        Sk_LoadCusparty("|SL|GODEZ,PANASONIC,TVS,TVS EXTENDED,HONEY WELL,GENERIC,ZEBRA", 1, " Printer", "2000", "1", 2, CN, 1, "", "Use Product Level", SAddStr, 0, "SELECT PRINT RECORD", "4000", "1", 2, CN)

        Dim rsBASE As New ADODB.Recordset
        ' CursorType 3 is a static cursor, so RecordCount is a real count; with no LABEL records
        ' the routine stops here.
        rsBASE.Open("select recordname from distributionparameter where recordname like 'LABEL%' order by recordname", G_Con, 3, -1)
        If rsBASE.RecordCount = 0 Then MsgBox("Print Record Not Selected") : Exit Sub

        ' Each ticked row overwrites Bar_Print, so the last ticked printer wins; with none ticked
        ' Bar_Print stays empty and no print routine is called at the end.
        For cnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 1) = 1 Then Bar_Print = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
        Next
        For cnt = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(cnt, 1) = 1 Then Shtname = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(cnt, 2)
        Next
        If Shtname = "" Then MsgBox("No Selection") : Exit Sub
        ' The check box must be read before Close, because the form is reused for the level
        ' dialog.
        tbright = SK_FrmCusparty.Check1.Checked

        SK_FrmCusparty.Close()

        '////////////////////////LEVEL (GROUP,SUBGROUP ETC)SELECTION FORM

        If tbright = True Then
            Str = "SELECT ProdLevel1.Sname,ProdLevel1.Sno FROM ProdLevel1 ORDER BY ProdLevel1.Sname  "
            Caption = "LEVEL1,SNO"
            ColWidth = "3000,1500"
            Width = "1,1"
            Saddstr1 = "SELECT ProdLevel2.Sname,ProdLevel2.Sno,ProdLevel2.LEVEL1NO FROM ProdLevel2 ORDER BY ProdLevel2.Sname ::2=1"
            Caption1 = "LEVEL2,SNO"
            Saddstr2 = "SELECT ProdLevel3.Sname,ProdLevel3.Sno,ProdLevel3.LEVEL2NO FROM ProdLevel3 ORDER BY ProdLevel3.Sname ::2=1"
            Caption12 = "LEVEL3,SNO"
            Saddstr3 = "SELECT ProdLevel4.Sname,ProdLevel4.Sno,ProdLevel4.LEVEL3NO FROM ProdLevel4 ORDER BY ProdLevel4.Sname ::2=1"
            Caption13 = "LEVEL4,SNO"
            Sk_LoadCusparty(Str, 0, Caption, ColWidth, Width, 1, CN, 0, "", "", Saddstr1, 0, Caption1, ColWidth, Width, 1, CN, Saddstr2, 0, Caption12, ColWidth, Width, 1, CN, Saddstr3, 0, Caption13, ColWidth, Width, 1, CN)
            ' Only ticks in MSHFlexGrid4, the fourth-level grid, build KeyStr from its column 3,
            ' so ticks in the upper level grids do not filter products by themselves.
            If Not SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                For cnt = 1 To SK_FrmCusparty.MSHFlexGrid4.Rows - 1
                    If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(cnt, 1) = 1 Then
                        If KeyStr = "" Then
                            KeyStr = SK_FrmCusparty.MSHFlexGrid4.TextMatrix(cnt, 3)
                        Else
                            KeyStr = KeyStr & "," & SK_FrmCusparty.MSHFlexGrid4.TextMatrix(cnt, 3)
                        End If
                    End If
                Next
            End If
        End If
        SK_FrmCusparty.Close()

        If PrintType = 0 Then
            Shtname1 = "PNO1,PRODUCT NAME,GROUPNAME,MANUFACTURE,PACKING"
            ' The names are swapped against their use: Caption11 carries the column widths and
            ' Colwid1 the per-column 1 flags, matching the widths-then-flags order of the level
            ' dialog call.
            Colwid1 = "1,1,1,1,1"
            Caption11 = "800,2500,2000,2000,2000"

            ' With no level keys every product is listed; keys "3,7" instead join LevelProducts
            ' and give "WHERE LevelProducts.Levelno IN (3,7)".
            If KeyStr = "" Then
                SAddStr = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing from Product ORDER BY pname"
            Else
                SAddStr = "SELECT product.pno1, product.pname,product.groupname,product.mfg, Str(product.pack1)+' X '+Str(product.pack2) AS Packing FROM LevelProducts LEFT JOIN product ON LevelProducts.Pno1 = product.pno1 WHERE LevelProducts.Levelno IN (" & KeyStr & ") ORDER BY product.pname"
            End If

            Sk_LoadCusparty(SAddStr, 0, Shtname1, Caption11, Colwid1, 1, CN, 1)

            ' Rows equal to 1 means only the header row, so there is nothing to choose.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            For cnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 1) = 1 Then
                    If LevelNo = "" Then
                        LevelNo = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                    Else
                        LevelNo = LevelNo & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                    End If
                End If
            Next

            ' With nothing ticked, every listed product is used; rows with pno1 10, 11 and 12 give
            ' LevelNo "10,11,12".
            If LevelNo = "" Then
                For cnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If LevelNo = "" Then
                        LevelNo = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                    Else
                        LevelNo = LevelNo & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                    End If
                Next
            End If

            SK_FrmCusparty.Close()
        Else
            ' ProductCode becomes a one-item IN list for the stock query.
            LevelNo = ProductCode
        End If
        '///////////////////////QUANTITY AND MRP SELECTION
        SAddStr = "SELECT product.pno1,product.pname, stock.batchno,format(stock.quantity,'########0.0') as qty, format(val(stock.mrp),'########0.00') as mrp, format(val(stock.salerate),'########0.00') as salerate, format(val(stock.traderate),'########0.00') as traderate FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.pno1 IN (" & LevelNo & ") ORDER BY product.pname"

        ' LevelNo is reused to gather the product numbers of the chosen stock rows.
        LevelNo = ""
        Shtname1 = "PNO1,PRODUCT NAME,BATCH,QUANTITY,MRP,SALERATE,TRADERATE"
        Colwid1 = "1,1,1,1,1,1,1"
        Caption11 = "800,2500,2000,1500,1500,1500,1500"

        Sk_LoadCusparty(SAddStr, 0, Shtname1, Caption11, Colwid1, 1, CN, 1, "Enter Product Quantity")

        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        For cnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 1) = 1 Then
                If LevelNo = "" Then
                    LevelNo = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                Else
                    LevelNo = LevelNo & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                End If

                ' PointerY gets the batch from column 4 in quotes, e.g. "'B1','B2'", appended in
                ' the same row as LevelNo so both lists stay paired by position.
                If PointerY = "" Then
                    PointerY = "'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 4) & "'"
                Else
                    PointerY = PointerY & ",'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 4) & "'"
                End If
            End If
        Next

        If LevelNo = "" Then
            For cnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If LevelNo = "" Then
                    LevelNo = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                Else
                    LevelNo = LevelNo & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 2)
                End If

                If PointerY = "" Then
                    PointerY = "'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 4) & "'"
                Else
                    PointerY = PointerY & ",'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cnt, 4) & "'"
                End If
            Next
        End If

        ' A blank quantity box prints one label per item with Lbllist 0; "5" gives Lbl_Select 5
        ' and Lbllist 1, and only the TVS routines receive Lbllist.
        Dim Lbllist As Integer = 0
        If SK_FrmCusparty.Text1.Text = "" Then
            Lbl_Select = 1
        Else
            Lbl_Select = Val(SK_FrmCusparty.Text1.Text)
            Lbllist = 1
        End If

        SK_FrmCusparty.Close()

        ' LevelNo can only be empty here if the stock grid held rows whose product column was
        ' blank.
        If LevelNo = "" Then Exit Sub
        ' Maps the printer name to a code from 1 to 7; an empty or unmatched name stays text, Val
        ' returns 0 for it, and no branch below runs.
        If UCase(Bar_Print) = "GODEZ" Then
            Bar_Print = 1
        ElseIf UCase(Bar_Print) = "PANASONIC" Then
            Bar_Print = 2
        ElseIf UCase(Bar_Print) = "TVS" Then
            Bar_Print = 3
        ElseIf UCase(Bar_Print) = "TVS EXTENDED" Then
            Bar_Print = 4
        ElseIf UCase(Bar_Print) = "HONEY WELL" Then
            Bar_Print = 5
        ElseIf UCase(Bar_Print) = "GENERIC" Then
            Bar_Print = 6
        ElseIf UCase(Bar_Print) = "ZEBRA" Then
            Bar_Print = 7
        End If

        If Val(Bar_Print) = 1 Then
            BarCodePrintLabelProduct(Shtname, LevelNo, PointerY, Lbl_Select)
        ElseIf Val(Bar_Print) = 2 Then
            BarCodePrintLabelPurchase203Product(Shtname, LevelNo, PointerY, Lbl_Select)
        ElseIf Val(Bar_Print) = 3 Then
            ' TVS and TVS EXTENDED, codes 3 and 4, call the same 301 routine with identical
            ' arguments.
            BarCodePrintLabelPurchase301Product(Shtname, LevelNo, PointerY, Lbl_Select, Lbllist)
        ElseIf Val(Bar_Print) = 4 Then
            BarCodePrintLabelPurchase301Product(Shtname, LevelNo, PointerY, Lbl_Select, Lbllist)
        ElseIf Val(Bar_Print) = 5 Then
            BarCodePrintLabelPurchase305Product(Shtname, LevelNo, PointerY, Lbl_Select)
        ElseIf Val(Bar_Print) = 6 Then
            BarCodePrintLabelPurchase306Product(Shtname, LevelNo, PointerY, Lbl_Select)
        ElseIf Val(Bar_Print) = 7 Then
            BarCodeZebraPrintLabelPurchase307Product(Shtname, LevelNo, PointerY, Lbl_Select)
        End If

        Shtname = Nothing
        LevelNo = Nothing
        PointerY = Nothing
        tbright = False
        ' State 1 is the open state, so Close is called only on an open recordset.
        If Not rsBASE Is Nothing Then If rsBASE.State = 1 Then rsBASE.Close()
        rsBASE = Nothing
    End Sub
End Module
