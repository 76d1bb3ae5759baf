' Loads stock-return entries for the Form1201 screen from Access tables through DAO.
' TinReturnEditRead refills ListGrid2 with the saved detail lines of the credit number in Text26,
' one grid row per TinReturndetail record in productpos order. TinReturnGridAdd builds the Grid2
' pick list for the product chosen in Combo8. It first gathers transfer-in lines for the party
' code in Text47, from the current database and from company files listed in companylist. Only if
' none are found does it list the product's stock batches from the current database. Both methods
' read through the module-level recordset mytemp, take product data from Mytable8, and run under
' On Error Resume Next, so a failing open or field read moves on to the next statement.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ADODB

Partial Module Module1201

    ''' <summary>
    ''' Shows the saved lines of one return, whose credit number comes from Text26. The grid is
    ''' emptied only after the early exits, so a zero or empty number leaves the previous rows on
    ''' screen. Column 1 is written as name, four spaces, then product code, the same name-then-code
    ''' pattern that TinReturnGridAdd parses from Combo8.
    ''' </summary>
    Public Sub TinReturnEditRead(ByRef frmTIN As Form1201)
        On Error Resume Next
        Dim i As Integer
        Dim exdate As String
        Dim dt As String

        ' Seek needs an active index, so the keys are chosen before any lookup below.
        pms.Mytable329.Index = "creditdetail1"
        pms.Mytable3.Index = "party1"
        pms.Mytable8.Index = "product1"
        pms.Mytable2.Index = "stock1"
        dt = frmTIN.Text26.Text.Trim
        ' Under Option Strict Off the text is compared as a number, so a credit number of 0 ends
        ' the method here.
        If dt = 0 Then Exit Sub
        exdate = frmTIN.Text26.Text
        If exdate = "" Then Exit Sub
        dt = exdate
        ' Rows = 0 drops every earlier row, with no header row kept, so row 0 receives the first
        ' detail line.
        frmTIN.ListGrid2.Rows = 0
        frmTIN.ListGrid2.Cols = 20
        frmTIN.ListGrid2.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
        ' Full-screen mode gets wider columns 0 to 9. Columns 10 to 18 use the same widths in both
        ' modes, and column 19 is a narrow 300-twip tail.
        If pms.PMSFullScreen = True Then
            frmTIN.ListGrid2.ColWidth(0) = 1400
            frmTIN.ListGrid2.ColAlignment(0) = 1
            frmTIN.ListGrid2.ColWidth(1) = 3900
            frmTIN.ListGrid2.ColAlignment(1) = 1
            frmTIN.ListGrid2.ColWidth(2) = 1500
            frmTIN.ListGrid2.ColAlignment(2) = 1
            frmTIN.ListGrid2.ColWidth(3) = 1400
            frmTIN.ListGrid2.ColWidth(4) = 1200
            frmTIN.ListGrid2.ColWidth(5) = 1000
            frmTIN.ListGrid2.ColWidth(6) = 1100
            frmTIN.ListGrid2.ColWidth(7) = 1000
            frmTIN.ListGrid2.ColWidth(8) = 900
            frmTIN.ListGrid2.ColWidth(9) = 1400
        Else
            frmTIN.ListGrid2.ColWidth(0) = 1100
            frmTIN.ListGrid2.ColAlignment(0) = 1
            frmTIN.ListGrid2.ColWidth(1) = 3100
            frmTIN.ListGrid2.ColAlignment(1) = 1
            frmTIN.ListGrid2.ColWidth(2) = 1100
            frmTIN.ListGrid2.ColAlignment(2) = 1
            frmTIN.ListGrid2.ColWidth(3) = 1100
            frmTIN.ListGrid2.ColWidth(4) = 850
            frmTIN.ListGrid2.ColWidth(5) = 850
            frmTIN.ListGrid2.ColWidth(6) = 850
            frmTIN.ListGrid2.ColWidth(7) = 800
            frmTIN.ListGrid2.ColWidth(8) = 650
            frmTIN.ListGrid2.ColWidth(9) = 1200
        End If

        frmTIN.ListGrid2.ColWidth(10) = 900
        frmTIN.ListGrid2.ColWidth(11) = 900
        frmTIN.ListGrid2.ColWidth(12) = 1000
        frmTIN.ListGrid2.ColWidth(13) = 1000
        frmTIN.ListGrid2.ColWidth(14) = 1000
        frmTIN.ListGrid2.ColWidth(15) = 1000
        frmTIN.ListGrid2.ColWidth(16) = 1000
        frmTIN.ListGrid2.ColWidth(17) = 1000
        frmTIN.ListGrid2.ColWidth(18) = 1000
        frmTIN.ListGrid2.ColWidth(19) = 300
        frmTIN.ListGrid2.ColAlignment(1) = 1

        ' Single quotes are doubled so the number stays inside the SQL literal, e.g. A'1 becomes
        ' 'A''1'. Rows come in productpos order, which is also shown in column 18.
        mytemp = Db.OpenRecordset("select TinReturndetail.* from TinReturndetail where creditno ='" + exdate.Trim.Replace("'", "''") + "' order by productpos", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)           '20/02/11   
        ' When no lines match, the grid stays with zero rows.
        If mytemp.RecordCount > 0 Then mytemp.MoveFirst() Else Exit Sub

        Do While Not mytemp.EOF
            ' Each record appends one row, and i is the index of that new row.
            frmTIN.ListGrid2.Rows = frmTIN.ListGrid2.Rows + 1
            i = frmTIN.ListGrid2.Rows - 1
            ' Status codes F, B, E and P map to captions; any other code leaves column 0 empty.
            If mytemp.Fields("status").Value = "F" Then frmTIN.ListGrid2.TextMatrix(i, 0) = "Purchase Return" Else If mytemp.Fields("status").Value = "B" Then frmTIN.ListGrid2.TextMatrix(i, 0) = "Breakage" Else If mytemp.Fields("status").Value = "E" Then frmTIN.ListGrid2.TextMatrix(i, 0) = "Expired" Else If mytemp.Fields("status").Value = "P" Then frmTIN.ListGrid2.TextMatrix(i, 0) = "Price Diff."
            ' The product is looked up by pno1. When no product matches, column 1 shows only the
            ' raw code from the detail row.
            Mytable8.Seek("=", mytemp.Fields("pno1").Value)

            If Mytable8.NoMatch <> True Then '  sets only if item code is available in product table

                frmTIN.ListGrid2.TextMatrix(i, 1) = Mytable8.Fields("pname").Value & "    " & Mytable8.Fields("pno1").Value.ToString.Trim
            Else
                frmTIN.ListGrid2.TextMatrix(i, 1) = mytemp.Fields("pno1").Value
            End If

            frmTIN.ListGrid2.TextMatrix(i, 2) = mytemp.Fields("batchno").Value
            frmTIN.ListGrid2.TextMatrix(i, 3) = mytemp.Fields("mrp").Value
            frmTIN.ListGrid2.TextMatrix(i, 4) = mytemp.Fields("quantity").Value
            frmTIN.ListGrid2.TextMatrix(i, 5) = mytemp.Fields("quantityfree").Value
            frmTIN.ListGrid2.TextMatrix(i, 6) = mytemp.Fields("scheme").Value
            ' Rates are shown with two decimals, so a stored 12.5 appears as 12.50. discountper
            ' and amount only go through Val, with no formatting.
            frmTIN.ListGrid2.TextMatrix(i, 7) = Format(Val(mytemp.Fields("rate1").Value.ToString), "########0.00")
            frmTIN.ListGrid2.TextMatrix(i, 8) = Val(mytemp.Fields("discountper").Value.ToString)
            frmTIN.ListGrid2.TextMatrix(i, 9) = Val(mytemp.Fields("amount").Value.ToString)
            frmTIN.ListGrid2.TextMatrix(i, 10) = Format(Val(mytemp.Fields("rate2").Value.ToString), "########0.00")
            ' Expiry shows either the full day/month/year or only month/year, depending on
            ' UseDateInDMY.
            frmTIN.ListGrid2.TextMatrix(i, 11) = Format(mytemp.Fields("expdate").Value, If(pms.UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
            frmTIN.ListGrid2.TextMatrix(i, 12) = mytemp.Fields("taxtype").Value
            frmTIN.ListGrid2.TextMatrix(i, 13) = mytemp.Fields("batchtoprint").Value
            frmTIN.ListGrid2.TextMatrix(i, 14) = mytemp.Fields("godownname").Value
            frmTIN.ListGrid2.TextMatrix(i, 15) = Format(mytemp.Fields("taxamount").Value, "########0.00")
            frmTIN.ListGrid2.TextMatrix(i, 16) = mytemp.Fields("packing").Value
            frmTIN.ListGrid2.TextMatrix(i, 17) = mytemp.Fields("discount").Value
            frmTIN.ListGrid2.TextMatrix(i, 18) = mytemp.Fields("productpos").Value
            mytemp.MoveNext()
        Loop

    End Sub

    ''' <summary>
    ''' Builds the Grid2 selection list for one product and one party. A party in Text45 is
    ''' required. The code matched against transferin.pcode is read from Text47 through Val, so
    ''' non-numeric text becomes 0.
    ''' </summary>
    Public Sub TinReturnGridAdd(ByRef frmTIN As Form1201)

        On Error Resume Next

        Dim mytemp2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mytemp1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim i As Integer
        Dim scheme As Object      '5/MAr/08                       '10/03/08
        Dim discount As Double
        Dim taxper As String
        Dim RecordCount As Integer
        Dim desc As String
        Dim commpath As String
        Dim srno As Integer
        Dim Mydb As Microsoft.Office.Interop.Access.Dao.Database
        Dim Col, colct, sel As Integer
        Dim mxct As String
        Dim sqlct As String
        Dim pkname As String
        Dim mystr As String
        Dim RowCount1 As Integer, Rowct As Integer, RowCount2 As Integer
        Dim hd2 As Object
        Dim Disp As Integer
        Dim str(20) As String
        Dim pcode As Object
        Dim v As Integer, g As Long

        Dim gridtext As String
        Dim itemcode As Long            '13/03/2008
        Dim PNO2 As Long
        Dim batch As String
        pms.Mytable2.Index = "stock1"
        pcode = frmTIN.Text45.Text.Trim

        ' Without a party, the user is sent back to Text45 and nothing is queried.
        If pcode = "" Then
            MsgBox("Select The Party")
            frmTIN.Text45.Focus()
            Exit Sub
        Else
            itemcode = Val(frmTIN.Text47.Text)
            pkname = frmTIN.Combo8.Text
            If pkname = "" Then
                Exit Sub
            Else
                ' The product code is the text after the last space in Combo8. For example, text
                ' ending in "    1234" gives PNO2 = 1234. With no space, v is 0 and the whole text
                ' goes through Val.
                v = pkname.ToString.LastIndexOf(" ") + 1
                PNO2 = Val(pkname.ToString.Substring(v))
            End If

            ' Grid2 is reset to one header row and 14 columns. The two fixed columns keep PNO1 and
            ' PNO2 in view while scrolling.
            frmTIN.Grid2.Clear()
            frmTIN.Grid2.Cols = 14
            frmTIN.Grid2.Rows = 1
            frmTIN.Grid2.FixedCols = 2

            ' str is filled from index 1, so column colct takes the caption str(colct + 1).
            str(1) = "PNO1"
            str(2) = "PNO2"
            str(3) = pms.batchName()
            str(4) = "Quantity"
            str(5) = "Free"
            str(6) = "Pur. Rate"
            str(7) = "Discount"           '5/MAr/08
            str(8) = "Scheme"
            str(9) = "Tax Plan"
            str(10) = "Inv No."
            str(11) = "Inv.Date"           '5/MAr/08
            str(12) = "MRP"
            str(13) = "S No."
            str(14) = "S Date"
            For colct = 0 To 13
                frmTIN.Grid2.TextMatrix(0, colct) = str(colct + 1)
                frmTIN.Grid2.ColWidth(colct) = 1200
            Next
            frmTIN.Grid2.ColAlignment(3) = 1
            frmTIN.Grid2.ColAlignment(4) = 1
            frmTIN.Grid2.ColAlignment(5) = 1
            frmTIN.Grid2.ColAlignment(6) = 1
            frmTIN.Grid2.ColAlignment(7) = 1
            frmTIN.Grid2.ColAlignment(11) = 1

            RecordCount = 0                 '5/MAr/08
            hd2 = Nothing                   '5/MAr/08
            sqlct = " "
            mxct = " "
            Mydb = Nothing
            RowCount1 = 1
            RowCount2 = 1
            Rowct = 1
            ' RowCount1 becomes 1 plus the number of companylist rows, and it bounds the database
            ' loop below.
            mytemp2 = Db.OpenRecordset("select count(*) as mx from companylist", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(mytemp2.Fields("mx").Value) Then
                RowCount1 = RowCount1 + mytemp2.Fields("mx").Value
            End If
            mytemp2 = Db.OpenRecordset("select companylist.* from companylist", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If mytemp2.RecordCount > 0 Then mytemp2.MoveFirst()
            ' Iteration 1 queries the current Db. Each later iteration opens the next companylist
            ' datafile under WArea as an .accdb with the shared password. With three companylist
            ' rows, RowCount1 is 4 and the loop runs for RowCount2 = 1, 2 and 3: the current Db,
            ' then the files of the first two rows.
            Do While RowCount2 < RowCount1
                If RowCount2 = 1 Then Mydb = Db : mxct = pms.fileName Else If RowCount2 >= 2 Then commpath = mytemp2.Fields("datafile").Value : desc = WArea + commpath : Mydb = DAODBEngine_definst.Workspaces(0).OpenDatabase(desc + ".accdb", False, False, ";pwd=" + D_pwd) : mxct = desc : If Not mytemp2.EOF Then mytemp2.MoveNext()

                ' Picks transfer-in lines for this product that still have billed, free or
                ' replacement quantity, limited to headers whose pcode equals the Text47 code.
                ' invno, invdate and sdate come from the header through the join.
                sqlct = "select transferindetail.*,transferin.invdate,transferin.sdate,transferin.invno  from transferindetail inner join transferin on transferindetail.sno = transferin.sno where ((pno1 =" + PNO2.ToString.Trim + ") and (transferindetail.qtybilled+transferindetail.qtyfree+qtyrepl)>0  and  transferindetail.sno in (select transferin.sno from transferin where pcode=" + itemcode.ToString.Trim + "))"

                mytemp = Mydb.OpenRecordset(sqlct, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)   'sets program to not proceed until the total 
                'selection for fetching the list is completed
                If mytemp.RecordCount > 0 Then mytemp.MoveFirst()
                ' Walking to EOF makes DAO fetch the whole dynaset before the cursor is rewound to
                ' fill the grid.
                i = 0
                Do While Not mytemp.EOF
                    i = i + 1
                    mytemp.MoveNext()
                Loop
                If mytemp.RecordCount > 0 Then mytemp.MoveFirst()
                ' Rowct is not reset between databases, so rows from every database are appended
                ' one after another below the header, and RecordCount totals them across all
                ' databases.
                Do While Not mytemp.EOF
                    RecordCount = RecordCount + 1
                    frmTIN.Grid2.Rows = frmTIN.Grid2.Rows + 1
                    frmTIN.Grid2.TextMatrix(Rowct, 0) = mytemp.Fields("pno1").Value.ToString.Trim
                    frmTIN.Grid2.TextMatrix(Rowct, 1) = mytemp.Fields("pno2").Value.ToString.Trim
                    frmTIN.Grid2.TextMatrix(Rowct, 2) = mytemp.Fields("batchno").Value
                    frmTIN.Grid2.TextMatrix(Rowct, 3) = mytemp.Fields("qtybilled").Value
                    frmTIN.Grid2.TextMatrix(Rowct, 4) = mytemp.Fields("qtyfree").Value
                    ' The purchase rate falls back in order: actualrate when non-zero, else
                    ' PRateWExcise when positive, else purchaserate plus excise. For example, 0,
                    ' 0, 10 and 1.25 give 11.25.
                    If mytemp.Fields("actualrate").Value <> 0 Then
                        frmTIN.Grid2.TextMatrix(Rowct, 5) = Format(Val(mytemp.Fields("actualrate").Value.ToString), "########0.00")
                    Else
                        If mytemp.Fields("PRateWExcise").Value > 0 Then
                            frmTIN.Grid2.TextMatrix(Rowct, 5) = Format(Val(mytemp.Fields("PRateWExcise").Value.ToString), "########0.00")
                        Else
                            frmTIN.Grid2.TextMatrix(Rowct, 5) = Format(Val(mytemp.Fields("purchaserate").Value.ToString) + Val(mytemp.Fields("excise").Value.ToString), "########0.00")
                        End If
                    End If

                    g = mytemp.Fields("pno1").Value
                    batch = mytemp.Fields("batchno").Value
                    scheme = mytemp.Fields("scheme").Value              '5/MAr/08
                    ' discountper is rounded to two decimals through Format and back through Val,
                    ' so 5.678 becomes 5.68.
                    discount = Val(Format(Val(mytemp.Fields("discountper").Value.ToString), "########0.00")).ToString.Trim         '5/MAr/08
                    taxper = mytemp.Fields("taxper").Value.ToString.Trim

                    frmTIN.Grid2.TextMatrix(Rowct, 6) = discount        '5/MAr/08    '10/03/08
                    frmTIN.Grid2.TextMatrix(Rowct, 7) = scheme          '5/MAr/08    
                    frmTIN.Grid2.TextMatrix(Rowct, 8) = taxper
                    frmTIN.Grid2.TextMatrix(Rowct, 9) = mytemp.Fields("invno").Value
                    frmTIN.Grid2.TextMatrix(Rowct, 10) = Format(mytemp.Fields("invdate").Value, "dd/MM/yyyy")
                    frmTIN.Grid2.TextMatrix(Rowct, 11) = Format(mytemp.Fields("mrp").Value, "########0.00")
                    frmTIN.Grid2.TextMatrix(Rowct, 12) = mytemp.Fields("sno").Value
                    frmTIN.Grid2.TextMatrix(Rowct, 13) = Format(mytemp.Fields("sdate").Value, "dd/MM/yyyy")
                    Rowct = Rowct + 1
                    mytemp.MoveNext()
                    If mytemp.EOF = True Then
                        Exit Do
                    End If
                Loop
                RowCount2 = RowCount2 + 1
            Loop

            ' Fallback when no transfer-in line was found in any database: list the product's
            ' stock batches, taken from the current Db only.
            If RecordCount = 0 Then                 '20/02/10
                mytemp1 = Db.OpenRecordset("select stock.* from stock where pno1 =" + PNO2.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mytemp1.RecordCount > 0 Then mytemp1.MoveFirst() 'sets program to not proceed until the total 
                'selection for fetching the list is completed
                i = 0
                ' Counting to EOF loads the dynaset and gives i, which sizes the grid to i + 1
                ' rows.
                Do While Not mytemp1.EOF
                    i = i + 1
                    mytemp1.MoveNext()
                Loop
                ' With no stock either, the grid is hidden and focus returns to Combo8 so another
                ' product can be chosen.
                If i = 0 Then
                    frmTIN.Grid2.Visible = False
                    frmTIN.Combo8.Focus()
                    Exit Sub
                Else
                    ' RecordCount is raised to 1 so the final visibility test shows the grid for
                    ' this branch.
                    RecordCount = RecordCount + 1
                    frmTIN.Grid2.Visible = True
                    frmTIN.Grid2.Focus()
                    frmTIN.Grid2.FixedCols = 0
                    ' Disp ends at 11, the column count for this layout, and column 4 holds Exp.
                    ' Date.
                    Disp = 1
                    str(Disp) = "PNO1"
                    Disp = Disp + 1
                    str(Disp) = "PNO2"
                    Disp = Disp + 1

                    str(Disp) = pms.batchName()
                    Disp = Disp + 1
                    str(Disp) = "Qty."
                    Disp = Disp + 1
                    str(Disp) = "Exp. Date"
                    Disp = Disp + 1
                    str(Disp) = "Sale Rate"
                    Disp = Disp + 1
                    str(Disp) = "Scheme"     '5/MAr/08
                    Disp = Disp + 1
                    str(Disp) = "Tax Plan"
                    Disp = Disp + 1
                    str(Disp) = "Pur. Rate"
                    Disp = Disp + 1
                    str(Disp) = "Trade Rate"
                    Disp = Disp + 1
                    str(Disp) = "MRP"
                    frmTIN.Grid2.Cols = Disp
                    frmTIN.Grid2.Rows = i + 1
                    'Sets the header captions and the column widths
                    For colct = 0 To Disp - 1
                        frmTIN.Grid2.Col = colct
                        frmTIN.Grid2.Row = 0
                        frmTIN.Grid2.Text = str(colct + 1)
                        frmTIN.Grid2.ColWidth(colct) = 1000
                    Next
                    ' mystr is the current data row. It is a String, converted to a number at each
                    ' use under Option Strict Off.
                    mystr = 1
                    If mytemp1.RecordCount > 0 Then mytemp1.MoveFirst()
                    Do While Not mytemp1.EOF
                        Col = 0

                        ' No Seek is made in this method, so this test and the saletax read below
                        ' use whatever record and NoMatch the last Seek on Mytable8 left. When
                        ' NoMatch is true, the stock row is skipped, mystr does not advance, and
                        ' the row stays blank.
                        If Mytable8.NoMatch <> True Then '  sets only if item code is available in product table
                            frmTIN.Grid2.TextMatrix(mystr, Col) = mytemp1.Fields("pno1").Value.ToString.Trim
                            Col = Col + 1
                            frmTIN.Grid2.TextMatrix(mystr, Col) = mytemp1.Fields("pno2").Value.ToString.Trim
                            Col = Col + 1
                            frmTIN.Grid2.TextMatrix(mystr, Col) = mytemp1.Fields("batchno").Value
                            Col = Col + 1
                            ' Quantity shows at least one and up to three decimals, e.g. 3 appears
                            ' as 3.0 and 2.125 as 2.125.
                            frmTIN.Grid2.TextMatrix(mystr, Col) = Format(Val(mytemp1.Fields("quantity").Value.ToString), "########0.0##")
                            Col = Col + 1
                            ' When the useexpdate parameter is off, the expiry cell is written
                            ' empty so later columns keep their positions.
                            If GetParameterDataTable("useexpdate", False, 0) = True Then
                                frmTIN.Grid2.TextMatrix(mystr, Col) = Format(mytemp1.Fields("expdate").Value, If(pms.UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
                                Col = Col + 1
                            Else
                                frmTIN.Grid2.TextMatrix(mystr, Col) = ""
                                Col = Col + 1
                            End If
                            frmTIN.Grid2.TextMatrix(mystr, Col) = pms.DecimalUpto24Num(mytemp1.Fields("salerate").Value)
                            Col = Col + 1

                            g = mytemp1.Fields("pno1").Value
                            batch = mytemp1.Fields("batchno").Value
                            scheme = mytemp1.Fields("scheme").Value         '5/MAr/08
                            discount = 0                                    '10/03/08
                            taxper = Mytable8.Fields("saletax").Value.ToString.Trim

                            frmTIN.Grid2.TextMatrix(mystr, Col) = scheme    '5/MAr/08
                            Col = Col + 1
                            frmTIN.Grid2.TextMatrix(mystr, Col) = taxper
                            Col = Col + 1

                            ' Pur. Rate uses PRateWExcise when positive, else purchaserate plus
                            ' excise, matching the transfer-in branch without its actualrate step.
                            If mytemp1.Fields("PrateWExcise").Value > 0 Then
                                frmTIN.Grid2.TextMatrix(mystr, Col) = pms.DecimalUpto24Num(mytemp1.Fields("PRateWExcise").Value)
                            Else
                                frmTIN.Grid2.TextMatrix(mystr, Col) = pms.DecimalUpto24Num(Val(mytemp1.Fields("purchaserate").Value.ToString) + Val(mytemp1.Fields("excise").Value.ToString))
                            End If

                            Col = Col + 1
                            frmTIN.Grid2.TextMatrix(mystr, Col) = pms.DecimalUpto24Num(Val(mytemp1.Fields("traderate").Value.ToString))
                            Col = Col + 1
                            frmTIN.Grid2.TextMatrix(mystr, Col) = Format(Val(mytemp1.Fields("mrp").Value.ToString), "########0.00")
                            Col = Col + 1
                            mystr = mystr + 1
                        End If
                        mytemp1.MoveNext()
                        If mytemp1.EOF = True Then Exit Do
                    Loop
                    ' A width of 1 effectively hides the empty Exp. Date column.
                    If GetParameterDataTable("useexpdate", False, 0) = False Then
                        frmTIN.Grid2.ColWidth(4) = 1
                    End If
                End If '20/02/10
            End If
            ' Row 0 is frozen as a header only when at least one data row exists.
            If frmTIN.Grid2.Rows > 1 Then
                frmTIN.Grid2.FixedRows = 1
            End If
            frmTIN.Grid2.Row = 1
            frmTIN.Grid2.Col = 0

            ' RecordCount is non-zero whenever either branch listed rows; otherwise focus returns
            ' to Combo8.
            If RecordCount > 0 Then
                frmTIN.Grid2.Visible = True
            Else
                frmTIN.Combo8.Focus()
                Exit Sub
            End If

            If frmTIN.Grid2.Visible = True Then frmTIN.Grid2.Focus()
            frmTIN.Grid2.BringToFront()

            mytemp2 = Nothing

            ' Locals are cleared before exit. The module-level mytemp is not reset and still holds
            ' the last transfer-in query.
            colct = Nothing
            Col = Nothing
            sel = Nothing
            sqlct = Nothing
            mxct = Nothing
            Mydb = Nothing
            Rowct = Nothing
            RowCount1 = Nothing
            RowCount2 = Nothing
            Disp = Nothing
            hd2 = Nothing
            pcode = Nothing
            v = Nothing
            g = Nothing
            i = Nothing
            RecordCount = 0
            desc = Nothing 'changed 17/oct/2007
            commpath = Nothing
            srno = 0
            scheme = Nothing
            discount = 0
            taxper = Nothing
            pkname = Nothing
            mystr = Nothing
            gridtext = Nothing
            itemcode = 0
            PNO2 = 0
            batch = Nothing
        End If

    End Sub

End Module
