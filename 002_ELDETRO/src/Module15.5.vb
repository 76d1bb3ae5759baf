' Builds a suggested purchase-order list on Form1001 from recent sales and transfer-out movement.
' OrderGeneration checks the form inputs and derives a look-back window ending at the effective
' date. It picks candidate products, either those that moved in the window or all products of one
' chosen party. For each product it works out a reorder quantity from average daily movement,
' target days and opening stock, and adds a grid row with free and value figures. It relies on the
' shared Db, Mytable8 and ADOStrcnn, and on Mytable8 accepting the "product1" index before the
' Seek calls.
Imports ADODB
Imports PmsGuidSourceNet4v2.PmsTotpGenerator
Imports System.Windows.Forms
Imports System.Net.Http
Imports Newtonsoft.Json
Imports PMSWNET.JKconn
Imports System.IO.Compression
Partial Module Module15

    Sub OrderGeneration(ByVal Form1001 As Form1001)
        ' Any runtime error skips just the failing statement, so a query that returns no row
        ' leaves its target variable at the value it held before.
        On Error Resume Next
        Dim qu As Double
        Dim scheme As String = String.Empty
        ' The Seek on pno1 further down searches this index, so it has to be set before the loop
        ' runs.
        Mytable8.Index = "product1"
        Dim Rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Myreorder1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pno1 As Integer
        Dim ff As New ADODB.Connection
        Dim gf As Double
        Dim ql As Double
        Dim rf As Double
        Dim myrec1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim reorder As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim fr1 As Date
        Dim to1 As Date
        Dim dsd1 As Double
        Dim d11 As Integer
        Dim count As Integer
        Dim tr1 As Double
        ' This ADO connection is used only by ReturnOpeningStock, while the DAO Db handles every
        ' other query.
        ff.Open(ADOStrcnn)
        Form1001.Text20.Text = ""
        Form1001.Text8.Text = ""
        Form1001.Text9.Text = ""
        Form1001.Text11.Text = ""
        Form1001.Text12.Text = ""
        Dim HSDate As Date
        HSDate = CDate(Format(CDate(Form1001.Text2.Text), "dd/MM/yyyy"))
        If Form1001.Combo3.Text = "" Then
            MsgBox("Please Select The Calculation Choice !!!")
            Form1001.Combo3.Focus()
            Exit Sub
        End If
        If DateFormatDll.Module1.IsMaskDateBlank(Form1001.MaskEdBox1) = True Then
            MsgBox("Please Enter The Effective Date")
            Form1001.MaskEdBox1.Focus()

            Exit Sub
        End If
        If Form1001.Combo3.Text = "" Then
            MsgBox("Please Select The Calculation Choice !!!")
            Form1001.Combo3.Focus()
            Exit Sub
        End If
        ' Text16 is the look-back day count and becomes the divisor d11, so a zero here would make
        ' the daily average a division by zero.
        If Val(Form1001.Text16.Text) <= 0 Then
            MsgBox("Please Enter The Date Sales Days.")
            Form1001.Text16.Focus()
            Exit Sub
        End If
        If Val(Form1001.Text17.Text) <= 0 Then
            MsgBox("Please Enter The Date Sales Days.")
            Form1001.Text17.Focus()
            Exit Sub
        End If
        d11 = Val(Form1001.Text16.Text)
        tr1 = Val(Form1001.Text17.Text)


        to1 = CDate(Format(CDate(Form1001.MaskEdBox1.Text), "dd/MM/yyyy"))
        ' The window runs from the effective date minus Text16 days up to the effective date, both
        ' ends included because the queries use "between".
        fr1 = to1.AddDays(-1 * Val(Form1001.Text16.Text))
        If Form1001.txtParty.Text.Trim = "" Then
            Form1001.txtPartyNo.Text = ""
        End If
        Dim cmnd1 As String = String.Empty
        Dim company As String = String.Empty
        cmnd1 = "|SL|SALE,T-OUT,BOTH"
        ' Opens the party picker with the choices SALE, T-OUT and BOTH. The loop below takes
        ' column 2 of each ticked row, so when several are ticked the last one wins.
        SK_LoadCusparty(cmnd1, 1, "", "2000", "1", 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        For i As Int16 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                company = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
            End If
        Next
        Dim party1 As Int16
        ' With no party number, candidates are the products that moved in the window. Otherwise
        ' every product whose company equals the party number is taken, sorted by name.
        If Form1001.txtPartyNo.Text = "" Then
            Dim str1 As String = String.Empty
            If company = "SALE" Then
                ' The Mid calls assume the date converts to dd/MM/yyyy text and reorder it into
                ' the month-day-year form Access expects inside # literals.
                str1 = "select distinct sd.pno1 from sale as s inner join saledetail as sd on s.invno = sd.invno where s.invdate between #" & Mid(fr1, 4, 2) & "-" & Mid(fr1, 1, 2) & "-" & Mid(fr1, 7, 4) & "# and #" & Mid(to1, 4, 2) & "-" & Mid(to1, 1, 2) & "-" & Mid(to1, 7, 4) & "#"
            Else
                If company = "T-OUT" Then
                    str1 = "select distinct td.pno1 from transferout as t inner join transferoutdetail as td on t.invno = td.invno where t.invdate between #" & Mid(fr1, 4, 2) & "-" & Mid(fr1, 1, 2) & "-" & Mid(fr1, 7, 4) & "# and #" & Mid(to1, 4, 2) & "-" & Mid(to1, 1, 2) & "-" & Mid(to1, 7, 4) & "#"
                Else
                    ' Any choice other than SALE or T-OUT, including BOTH or none, unions both
                    ' sources, and UNION drops products that appear in both.
                    str1 = "select distinct sd.pno1 from sale as s inner join saledetail as sd on s.invno = sd.invno where s.invdate between #" & Mid(fr1, 4, 2) & "-" & Mid(fr1, 1, 2) & "-" & Mid(fr1, 7, 4) & "# and #" & Mid(to1, 4, 2) & "-" & Mid(to1, 1, 2) & "-" & Mid(to1, 7, 4) & "# UNION " & " select distinct td.pno1 from transferout as t inner join transferoutdetail as td on t.invno = td.invno where t.invdate between #" & Mid(fr1, 4, 2) & "-" & Mid(fr1, 1, 2) & "-" & Mid(fr1, 7, 4) & "# and #" & Mid(to1, 4, 2) & "-" & Mid(to1, 1, 2) & "-" & Mid(to1, 7, 4) & "#"
                End If
            End If
            reorder = Db.OpenRecordset(str1)
        Else
            party1 = Val(Form1001.txtPartyNo.Text)
            reorder = Db.OpenRecordset("Select product.pno1 from product where company=" & party1.ToString.Trim & " order by pname")
        End If

        If reorder.RecordCount > 0 Then
            reorder.MoveFirst()
            Do While Not reorder.EOF
                pno1 = reorder.Fields("pno1").Value

                ' Both sums are always queried; the company choice below decides which of them
                ' count toward ql. A Null sum means the product had no rows in that source.
                Rs1 = Db.OpenRecordset("Select sum(quantity) As qf from saledetail where (invno In(Select sale.invno from sale where invdate between #" & Mid(fr1, 4, 2) & "-" & Mid(fr1, 1, 2) & "-" & Mid(fr1, 7, 4) & "# And #" & Mid(to1, 4, 2) & "-" & Mid(to1, 1, 2) & "-" & Mid(to1, 7, 4) & "#) And pno1=" & pno1.ToString.Trim & ")")
                myrec1 = Db.OpenRecordset("Select sum(quantity) As qf from transferoutdetail where (invno In(Select transferout.invno from transferout where invdate between #" & Mid(fr1, 4, 2) & "-" & Mid(fr1, 1, 2) & "-" & Mid(fr1, 7, 4) & "# And #" & Mid(to1, 4, 2) & "-" & Mid(to1, 1, 2) & "-" & Mid(to1, 7, 4) & "#) And pno1=" & pno1.ToString.Trim & ")")
                ql = 0
                If company = "SALE" Then
                    If Not IsDBNull(Rs1.Fields("qf").Value) Then
                        ql = Rs1.Fields("qf").Value
                    End If
                Else
                    If company = "T-OUT" Then
                        If Not IsDBNull(myrec1.Fields("qf").Value) Then
                            ql = myrec1.Fields("qf").Value
                        End If
                    Else
                        If Not IsDBNull(Rs1.Fields("qf").Value) Then
                            ql = Rs1.Fields("qf").Value
                        End If
                        If Not IsDBNull(myrec1.Fields("qf").Value) Then
                            ql = ql + myrec1.Fields("qf").Value
                        End If
                    End If
                End If

                gf = 0
                gf = ReturnOpeningStock(pno1, HSDate, ff, "", "")
                ' Negative opening stock counts as zero, so it cannot raise the suggested
                ' quantity.
                If gf <= 0 Then gf = 0
                rf = 0
                ' Average daily movement times target days, minus stock on hand. Example: 60 units
                ' over 30 days with 15 target days and 10 in stock gives 60/30*15-10 = 20.
                rf = ql / d11 * tr1 - gf
                ' Math.Round rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5 becomes
                ' 4.
                rf = System.Math.Round(rf)
                ' Rows are added only for products that moved in the window and still need stock.
                If ql > 0 And rf > 0 Then
                    Mytable8.Seek("=", pno1)
                    If Mytable8.NoMatch = False Then
                        ' Only the current first record of this recordset is read, which is the
                        ' stock row with the lowest pno2.
                        Myreorder1 = Db.OpenRecordset("Select stock.* from stock WHERE pno1=" & pno1.ToString.Trim & " order by pno2 asc")

                        Rs2 = Nothing
                        ' A scheme counts when the stock date falls inside its from/to range, or
                        ' when a Null bound leaves that side open. Descending orderby puts the
                        ' highest orderby first, and only that record is read.
                        Rs2 = Db.OpenRecordset("Select scheme.* from scheme where ((#" & Mid(HSDate, 4, 2) & "-" & Mid(HSDate, 1, 2) & "-" & Mid(HSDate, 7, 4) & "# between from And To) Or (#" & Mid(HSDate, 4, 2) & "-" & Mid(HSDate, 1, 2) & "-" & Mid(HSDate, 7, 4) & "# <= To And from=null) Or (#" & Mid(HSDate, 4, 2) & "-" & Mid(HSDate, 1, 2) & "-" & Mid(HSDate, 7, 4) & "# >= from And To=null) Or (from=null And To=null)) And pnoon=" & LTrim(RTrim(Str(pno1))) & " order by orderby desc ")

                        dsd1 = 0
                        ' Free quantity is proportional to the scheme ratio. Example: scheme1 = 10
                        ' and scheme2 = 1 with rf = 20 gives 2. With no scheme row the statement
                        ' fails and dsd1 stays 0.
                        dsd1 = Rs2.Fields("scheme2").Value / Rs2.Fields("scheme1").Value * rf
                        dsd1 = System.Math.Round(dsd1)
                        ' The calculation choice text is used as a column name in the stock row,
                        ' so it must match a field there.
                        scheme = Form1001.Combo3.Text.Trim
                        qu = 0
                        qu = rf * Myreorder1.Fields(scheme).Value
                        With Form1001
                            count = .MSHFlexList.Rows
                            ' An empty txtCind appends a row and writes to the new last index.
                            ' Otherwise the row number in txtCind is overwritten, and because
                            ' txtCind is cleared below, only the first added product reuses it.
                            If .txtCind.Text = "" Then count = count + 1
                            .MSHFlexList.Rows = count
                            count = count - 1
                            If .txtCind.Text <> "" Then count = CInt(.txtCind.Text)
                            .MSHFlexList.FixedRows = 0
                            .MSHFlexList.TextMatrix(count, 0) = Mytable8.Fields("pname").Value
                            .MSHFlexList.TextMatrix(count, 2) = LTrim(RTrim(Str(Mytable8.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(Mytable8.Fields("pack2").Value)))
                            .MSHFlexList.TextMatrix(count, 3) = LTrim(RTrim(Str(rf)))
                            .MSHFlexList.TextMatrix(count, 4) = LTrim(RTrim(Str(dsd1)))
                            .MSHFlexList.TextMatrix(count, 5) = Format(Val(Myreorder1.Fields("purchaserate").Value), "########0.00")
                            .MSHFlexList.TextMatrix(count, 8) = Format(Val(qu), "########0.00")
                            .MSHFlexList.TextMatrix(count, 9) = ""
                            .MSHFlexList.TextMatrix(count, 10) = 0
                            .MSHFlexList.TextMatrix(count, 11) = ""
                            .MSHFlexList.TextMatrix(count, 12) = Mytable8.Fields("pno1").Value.ToString.Trim
                            .txtCind.Text = ""
                            .MSHFlexList.FixedRows = 1
                        End With

                        ' Text8 counts the products added during this run.
                        Form1001.Text8.Text = Val(Form1001.Text8.Text) + 1
                        ' This copies Text10 as it stands before the loop ends, not the total
                        ' recalculated below.
                        Form1001.Text12.Text = Format(Val(Form1001.Text10.Text), "########0.00")
                    End If
                End If
                reorder.MoveNext()
            Loop
            Form1001.Text10.Text = 0
            ' The total adds column 5, the formatted purchase rate, across all grid rows after the
            ' header, including rows from earlier runs.
            For i As Int16 = 1 To Form1001.MSHFlexList.Rows - 1
                Form1001.Text10.Text = Format(Val(Form1001.Text10.Text) + Val(Form1001.MSHFlexList.TextMatrix(i, 5)), "########0.00")
            Next
        End If

        ' The completion message appears even when no candidates were found or no row was added.
        MsgBox("Auto Order Generation Is Completed")
        qu = 0
        scheme = Nothing
        Rs1 = Nothing
        Rs2 = Nothing
        Myreorder1 = Nothing
        rf = 0
        gf = 0
        ql = 0
        myrec1 = Nothing
        reorder = Nothing
        fr1 = Nothing
        to1 = Nothing
        dsd1 = 0
        tr1 = 0
        d11 = 0
        count = 0
    End Sub
End Module
