' Copies purchase, transfer-in or challan documents dated within a range into the database file
' named by P_Tdb, giving each copy a fresh number from SK_NewMultiSeriesNo. For each header listed
' through con1, the code checks that the new number is still free in P_Db, passes the party,
' products and tax plans it refers to to the Sk_CheckExport routines, and copies the header,
' detail, adjustment, supplementary and return rows with their key column swapped for the new
' number. It then moves Stock quantities and, under tax-plan filtering, rewrites header totals.
' One recordset, Data_Pur, is opened and closed again for each per-document query. Sk_SqlQuoteText
' escapes text before it goes into SQL.
Imports Microsoft.Office.Interop
Imports System.Web.Script.Serialization
Partial Module Sk_ModImportData

    ''' <summary>
    ''' P_Name picks the document kind and must match exactly in upper case. A positive P_Rtx limits
    ''' every copy to lines whose tax field is in P_TaxPlan. P_Adj and P_Ret turn on copying of
    ''' adjustments and returns. The result is the number of headers copied.
    ''' </summary>
    Public Function JK_ImportPurTinNEW(ByVal P_Name As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As String, ByRef P_Adj As Boolean, ByRef P_AdjFld As String, ByVal P_StockFld As String, ByRef P_Ret As Boolean, ByVal P_Rtx As String, ByVal P_TaxPlan As String, Optional ByRef P_Cancel As Boolean = False)
        Dim Ct, PurCt, RetCt As Integer
        Dim Px As Integer
        Dim ImpCnt As Integer
        Dim tcnt, cnt As Integer
        Dim RecExtest, StkAffected As Integer
        Dim Pcode, ChkPno1, Pno1 As Integer
        Dim NoItm, CNoItm, cntrt As Integer

        Dim Pno, Pcd, Fcd, AdjTyp As String
        Dim xfn, xsl, Fno As String
        Dim Footerdetail, Sdchrg As String
        Dim Sdatadetail, Stype As String
        Dim Sizedata, Sdetchrg As String
        Dim Sno, Laxno, Selno, DelList As String
        Dim Taxper, Batchno, Statusofgoods As String
        Dim NewMon2, mms As String
        Dim StOfes, StOfv, Stqfld, StqAll, StqQty, StqQtyAll, StqTot, StqRet, StqRetAll, tmstr As String

        Dim Quantity As Double
        Dim Total, ProdTax, Proddis, ExciseAmt As Double
        Dim GrossAmt, Grosstmp, Roundf As Double
        Dim CTotal, CProdTax, CProddis As Double
        Dim CGrossAmt, CGross, CRoundf, frieght As Double

        ' Turns Nothing into an empty string, so the Trim calls and string building below get a
        ' value and do not hit a null reference.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""

        ' The handler at err_Renamed does Resume Next, so a failing query or conversion is skipped
        ' and the run carries on at the next statement. Nothing reports the failure, and the
        ' returned count only covers headers whose copy was reached.
        On Error GoTo err_Renamed

        ' Data_PurList holds the outer list of headers for the whole loop. Data_Pur is reused, one
        ' query at a time, for each per-document query inside the loop.
        Dim Data_PurDet As New ADODB.Recordset
        Dim Data_Pur As New ADODB.Recordset
        Dim Data_PurList As New ADODB.Recordset
        Dim Data_Retj As New ADODB.Recordset

        ' Maps the document kind to its header table (Pno), detail table (Pcd) and return table
        ' (Fcd), plus the quoted Type values (AdjTyp) that mark its rows in Adjustvalue.
        If P_Name = "PURCHASE" Then
            Pno = "Purchase"
            Pcd = "Purchasedetail"
            Fcd = "Purreturndetail"
            AdjTyp = "'6','7'"
        End If

        If P_Name = "TRANSFERIN" Then
            Pno = "Transferin"
            Pcd = "Transferindetail"
            Fcd = "Tinreturndetail"
            AdjTyp = "'8','9'"
        End If

        ' Challans have no return table, so P_Adj and P_Ret are forced off. Both are ByRef, so the
        ' caller also sees them as False after the call.
        If P_Name = "CHALLAN" Then
            Pno = "Challan"
            Pcd = "Challandetail"
            Fcd = ""
            P_Adj = False
            P_Ret = False
        End If

        ' The column lists from Sk_TablesSameField become SELECT lists in the INSERT statements.
        ' The key column name inside each list is later swapped for the new document number.
        xfn = Sk_TablesSameField(Pno, Pno, Con, con1, "")

        xsl = Sk_TablesSameField(Pcd, Pcd, Con, con1, "")

        ' A return column list is only fetched when the kind has a return table. A challan leaves
        ' Fno unset.
        If Fcd.Trim <> "" Then
            Fno = Sk_TablesSameField(Fcd, Fcd, Con, con1, "")
        End If

        ' Only purchases and transfers-in carry rows in the three supplementary tables. Each one
        ' is copied later only when its column list is non-empty.
        If P_Name = "PURCHASE" Or P_Name = "TRANSFERIN" Then

            Footerdetail = "Footerdetail"
            Sdchrg = Sk_TablesSameField(Footerdetail, Footerdetail, Con, con1, "")

            Sdatadetail = "Sdatadetail"
            Stype = Sk_TablesSameField(Sdatadetail, Sdatadetail, Con, con1, "")

            Sizedata = "Sizedata"
            Sdetchrg = Sk_TablesSameField(Sizedata, Sizedata, Con, con1, "")

        End If

        If Fcd.Trim <> "" Then
            Fno = Sk_TablesSameField(Fcd, Fcd, Con, con1, "")
        End If


        ' p_Dt1 and p_Dt2 sit inside Access # date delimiters, so they must be in a form Jet reads
        ' as a date. P_TaxPlan is pasted straight into IN (...), so it must already be a
        ' comma-separated list of quoted values.
        If P_Rtx > 0 Then
            ' The join to the detail table returns one row per matching line. Distinct brings this
            ' back to one row per header that has at least one line in the tax plans.
            StOfes = "Select Distinct " & Pno & ".Sno As Sno," & Pno & ".Pcode As Pcode From " & Pno & " INNER JOIN " & Pcd & " On " & Pno & ".Sno = " & Pcd & ".Sno Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Pcd & ".Taxper)) In (" & P_TaxPlan & ")"
            Data_PurList.Open(StOfes, con1, ADODB.CursorTypeEnum.adOpenStatic)
        Else
            StOfv = "Select * From " & Pno & " Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            Data_PurList.Open(StOfv, con1, ADODB.CursorTypeEnum.adOpenStatic)
        End If

        Ct = Data_PurList.RecordCount

        If Ct > 0 Then

            tcnt = Ct + 2

        End If

        cnt = 1
        NewMon2 = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
        DelList = ""
        ' Each pass handles one listed header, keyed by its source number Sno.
        Do While Data_PurList.EOF = False
            ' Asks for the next number in the header series. If the series returns nothing,
            ' numbering starts at 1.
            Laxno = SK_NewMultiSeriesNo("", "sno", Pno.ToString, Con, "", "invdate", 0)
            If Laxno = "" Then Laxno = 1
            ' Apostrophes in the source number are doubled, because Sno is placed inside
            ' single-quoted SQL literals in every query below.
            Sno = Sk_SqlQuoteText(Data_PurList.Fields("Sno").Value)
            ' Sets Sno to itself, so no data changes. The statement only serves as an existence
            ' test: RecordsAffected becomes the number of P_Db headers already holding the new
            ' number.
            P_Db.Execute("Update " & Pno & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & Laxno.Trim & "'")
            RecExtest = P_Db.RecordsAffected
            ' The document is copied only when no header in P_Db already has the new number.
            ' Otherwise it is skipped, but its key is still added to DelList.
            If RecExtest = 0 Then
                Pcode = Data_PurList.Fields("Pcode").Value
                ' A party code of zero or an empty value is not passed on.
                If Val(Pcode) > 0 Then Call Sk_CheckExportParty(Pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                ' Reads the document's detail lines, filtered by tax plan when P_Rtx is positive.
                ' Each product number above zero and each non-blank tax field is passed to its
                ' export check before the rows are copied.
                If P_Rtx > 0 Then
                    Stqfld = "Select " & Pcd & ".Pno1 As Pno1," & Pcd & ".Taxper As Taxper From " & Pno & " INNER JOIN " & Pcd & " On " & Pno & ".Sno = " & Pcd & ".Sno Where Ltrim(Rtrim(" & Pno & ".Sno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & Pcd & ".Taxper)) In (" & P_TaxPlan & ")"
                    Data_Pur.Open(Stqfld, con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    StqAll = "Select " & Pcd & ".* From " & Pno & " INNER JOIN " & Pcd & " On " & Pno & ".Sno = " & Pcd & ".Sno Where Ltrim(Rtrim(" & Pno & ".Sno)) = '" & Sno.Trim & "'"
                    Data_Pur.Open(StqAll, con1, ADODB.CursorTypeEnum.adOpenStatic)
                End If
                PurCt = Data_Pur.RecordCount

                If PurCt > 0 Then
                    Do While Data_Pur.EOF = False
                        ChkPno1 = Data_Pur.Fields("Pno1").Value
                        Taxper = Data_Pur.Fields("Taxper").Value
                        If Val(ChkPno1) > 0 Then Call Sk_CheckExportProduct(ChkPno1, P_Db, P_Db1, Con, con1, P_Tdb)
                        If Taxper.Trim <> "" Then Call Sk_CheckExportTaxPlan(Taxper, P_Db, P_Db1, Con, con1, P_Tdb)
                        Data_Pur.MoveNext()
                    Loop
                End If

                ' Data_Pur must be closed before it is opened again for the next query, because
                ' ADODB will not open a recordset that is already open.
                If Not Data_Pur Is Nothing Then Data_Pur.Close()

                ' The IN clause sends each insert into the database file P_Tdb, reading from
                ' P_Db1's table of the same name. Under tax filtering, only the matching detail
                ' lines go across, while the header goes across whole.
                If P_Rtx > 0 Then
                    ' The Replace is case-sensitive (vbBinaryCompare) and replaces every match
                    ' (-1). Each lower-case "sno" in the column list becomes the literal new
                    ' number aliased as sno, so the copied rows carry Laxno in place of the source
                    ' number.
                    P_Db1.Execute("INSERT Into " & Pno & " In '" & P_Tdb & "' Select " & Replace(xfn, "sno", "'" & Laxno.ToString & "' as sno", 1, -1, vbBinaryCompare) & " From " & Pno & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "'")
                    P_Db1.Execute("INSERT Into " & Pcd & " In '" & P_Tdb & "' Select " & Replace(xsl, "sno", "'" & Laxno.ToString & "' as sno", 1, -1, vbBinaryCompare) & " From " & Pcd & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    P_Db1.Execute("INSERT Into " & Pno & " In '" & P_Tdb & "' Select " & Replace(xfn, "sno", "'" & Laxno.ToString & "' as sno", 1, -1, vbBinaryCompare) & " From " & Pno & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "'")
                    P_Db1.Execute("INSERT Into " & Pcd & " In '" & P_Tdb & "' Select " & Replace(xsl, "sno", "'" & Laxno.ToString & "' as sno", 1, -1, vbBinaryCompare) & " From " & Pcd & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "'")
                    ' Adjustment rows are linked by fromno, so that column is the one renamed.
                    ' Only rows whose Type is one of this kind's AdjTyp values are copied, and
                    ' only in the unfiltered path.
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & Replace(P_AdjFld, "fromno", "'" & Laxno.ToString & "' as fromno", 1, -1, vbBinaryCompare) & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & Sno.Trim & "' And Val(Type) In (" & AdjTyp & ")")
                    End If
                End If

                ' The three supplementary tables are keyed by different columns (sno, rno, mno)
                ' and tagged with a kind code in different columns (Stype, recordof, Type). Each
                ' insert renames its own key column and filters on PUR here and TIN below.
                If P_Name = "PURCHASE" Then
                    If Stype.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & Sdatadetail & " In '" & P_Tdb & "' Select " & Replace(Stype, "sno", "'" & Laxno.ToString & "' as sno", 1, -1, vbBinaryCompare) & " From " & Sdatadetail & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "' And Stype = 'PUR'")
                    End If

                    If Sdetchrg.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & Sizedata & " In '" & P_Tdb & "' Select " & Replace(Sdetchrg, "rno", "'" & Laxno.ToString & "' as rno", 1, -1, vbBinaryCompare) & " From " & Sizedata & " Where Ltrim(Rtrim(rno)) = '" & Sno.Trim & "' And recordof = 'PUR'")
                    End If

                    If Sdchrg.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & Footerdetail & " In '" & P_Tdb & "' Select " & Replace(Sdchrg, "mno", "'" & Laxno.ToString & "' as mno", 1, -1, vbBinaryCompare) & " From " & Footerdetail & " Where Ltrim(Rtrim(mno)) = '" & Sno.Trim & "' And Type = 'PUR'")
                    End If
                ElseIf P_Name = "TRANSFERIN" Then
                    If Stype.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & Sdatadetail & " In '" & P_Tdb & "' Select " & Replace(Stype, "sno", "'" & Laxno.ToString & "' as sno", 1, -1, vbBinaryCompare) & " From " & Sdatadetail & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "' And Stype = 'TIN'")
                    End If

                    If Sdetchrg.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & Sizedata & " In '" & P_Tdb & "' Select " & Replace(Sdetchrg, "rno", "'" & Laxno.ToString & "' as rno", 1, -1, vbBinaryCompare) & " From " & Sizedata & " Where Ltrim(Rtrim(rno)) = '" & Sno.Trim & "' And recordof = 'TIN'")
                    End If

                    If Sdchrg.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & Footerdetail & " In '" & P_Tdb & "' Select " & Replace(Sdchrg, "mno", "'" & Laxno.ToString & "' as mno", 1, -1, vbBinaryCompare) & " From " & Footerdetail & " Where Ltrim(Rtrim(mno)) = '" & Sno.Trim & "' And Type = 'TIN'")
                    End If

                End If

                ' Builds a comma-separated list of quoted source numbers for the documents copied
                ' so far, in the form used by the IN lists further down.
                If Selno.ToString = "" Then
                    Selno = "'" & Sno & "'"
                Else
                    Selno = Selno & ",'" & Sno & "'"
                End If

                ' Adds billed, free and replacement quantities together for each product and batch
                ' pair. Under tax filtering, only the lines that were copied are counted.
                If P_Rtx > 0 Then

                    StqQty = "Select " & Pcd & ".Pno1 As Pno1 ," & Pcd & ".Batchno As Batchno,Sum(" & Pcd & ".Qtybilled + " & Pcd & ".qtyfree + " & Pcd & ".qtyrepl) As Qty From " & Pcd & " Where Ltrim(Rtrim(" & Pcd & ".Sno)) = '" & LTrim(RTrim(Sno)) & "' And Ltrim(Rtrim(" & Pcd & ".Taxper)) In (" & P_TaxPlan & ") Group By " & Pcd & ".Pno1," & Pcd & ".Batchno"
                    Data_Pur.Open(StqQty, con1, ADODB.CursorTypeEnum.adOpenStatic)

                Else

                    StqQtyAll = "Select " & Pcd & ".Pno1 As Pno1 ," & Pcd & ".Batchno As Batchno,Sum(" & Pcd & ".Qtybilled + " & Pcd & ".qtyfree + " & Pcd & ".qtyrepl) As Qty From " & Pcd & " Where Ltrim(Rtrim(" & Pcd & ".Sno)) = '" & Sno.Trim & "' Group By " & Pcd & ".Pno1," & Pcd & ".Batchno"
                    Data_Pur.Open(StqQtyAll, con1, ADODB.CursorTypeEnum.adOpenStatic)

                End If

                Ct = Data_Pur.RecordCount

                If Ct > 0 Then
                    Do While Data_Pur.EOF = False

                        ' A product number that is null or empty becomes 0, and a batch that is
                        ' null or empty becomes "". Stock is then matched on those values.
                        If IsDBNull(Data_Pur.Fields("Pno1").Value) = False Then

                            If Data_Pur.Fields("Pno1").Value.ToString <> "" Then
                                Pno1 = Data_Pur.Fields("Pno1").Value
                            Else
                                Pno1 = 0
                            End If
                        Else
                            Pno1 = 0
                        End If

                        If IsDBNull(Data_Pur.Fields("Batchno").Value) = False Then
                            If Data_Pur.Fields("Batchno").Value.ToString <> "" Then

                                Batchno = Sk_SqlQuoteText(Data_Pur.Fields("Batchno").Value)

                            Else
                                Batchno = ""
                            End If


                        Else
                            Batchno = ""
                        End If

                        If Data_Pur.Fields("Qty").Value.ToString <> "" Then
                            Quantity = Data_Pur.Fields("Qty").Value
                        Else
                            Quantity = 0
                        End If

                        ' Adds the received quantity to the Stock row in P_Db with the same
                        ' product number and trimmed batch. For example, an existing quantity of
                        ' 40 plus a Qty of 12 gives 52.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Quantity) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim & "'")
                        StkAffected = P_Db.RecordsAffected
                        ' When no Stock row matched, one new row is inserted into P_Tdb. It copies
                        ' the first P_Db1 Stock row for that product and batch, with Quantity set
                        ' to the received amount. P_StockFld must list the other Stock columns.
                        If Val(StkAffected) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Quantity) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim & "'")
                        End If

                        Data_Pur.MoveNext()
                    Loop
                End If

                If Not Data_Pur Is Nothing Then Data_Pur.Close()

                ' Only the tax-filtered path recomputes header totals. The header was copied whole
                ' but only some lines went with it, so the stored totals must be rebuilt from the
                ' copied lines. The unfiltered path keeps the copied totals.
                If P_Rtx > 0 Then

                    StqTot = "Select count(" & Pcd & ".Pno1) As Nitem ,Sum(" & Pcd & ".Qtybilled * " & Pcd & ".Purchaserate) As Total,Sum(" & Pcd & ".Tax) As Tax,Sum(" & Pcd & ".discountAmount) As dis,Sum(" & Pcd & ".ExciseCstAmt) As Excise From " & Pcd & " Where Ltrim(Rtrim(" & Pcd & ".Sno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & Pcd & ".Taxper)) In (" & P_TaxPlan & ")"
                    Data_Pur.Open(StqTot, con1, ADODB.CursorTypeEnum.adOpenStatic)


                    ' Each aggregate that comes back null or empty is taken as 0. This is the case
                    ' for a document with no matching lines.
                    If IsDBNull(Data_Pur.Fields("Nitem").Value) = False Then
                        If Data_Pur.Fields("Nitem").Value.ToString <> "" Then
                            NoItm = Data_Pur.Fields("Nitem").Value
                        Else
                            NoItm = 0
                        End If
                    Else
                        NoItm = 0
                    End If

                    If IsDBNull(Data_Pur.Fields("Total").Value) = False Then
                        If Data_Pur.Fields("Total").Value.ToString <> "" Then
                            ' Formatting with two decimals and converting back to Double rounds
                            ' each sum to two places.
                            Total = Format(Val(Data_Pur.Fields("Total").Value.ToString), "########0.00")
                        Else
                            Total = 0
                        End If
                    Else
                        Total = 0
                    End If

                    If IsDBNull(Data_Pur.Fields("Tax").Value) = False Then
                        If Data_Pur.Fields("Tax").Value.ToString <> "" Then
                            ProdTax = Format(Val(Data_Pur.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            ProdTax = 0
                        End If
                    Else
                        ProdTax = 0
                    End If

                    If IsDBNull(Data_Pur.Fields("Dis").Value) = False Then
                        If Data_Pur.Fields("Dis").Value.ToString <> "" Then
                            Proddis = Format(Val(Data_Pur.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            Proddis = 0
                        End If
                    Else
                        Proddis = 0
                    End If
                    If IsDBNull(Data_Pur.Fields("Excise").Value) = False Then
                        If Data_Pur.Fields("Excise").Value.ToString <> "" Then
                            ExciseAmt = Format(Val(Data_Pur.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            ExciseAmt = 0
                        End If
                    Else
                        ExciseAmt = 0
                    End If

                    ' Gross before rounding is line value plus excise plus tax minus discount. For
                    ' example, 1000 + 0 + 50.30 - 10 = 1040.30.
                    GrossAmt = Val(Total) + Val(ExciseAmt) + Val(ProdTax) - Val(Proddis)
                    ' Rounds to the nearest whole amount, but a .50 fraction stays as it is.
                    ' 1040.30 gives 1040.5, which is above 1040.30, so it drops to 1040. 1040.70
                    ' rises to 1041. 1040.50 stays 1040.5.
                    Grosstmp = Fix(Val(GrossAmt))

                    Grosstmp = Grosstmp + 0.5

                    If Val(Grosstmp) > Val(GrossAmt) Then
                        Grosstmp = Grosstmp - 0.5
                    ElseIf Val(Grosstmp) < Val(GrossAmt) Then
                        Grosstmp = Grosstmp + 0.5

                    End If

                    ' The round-off is the rounded gross minus the exact gross. 1040 - 1040.30
                    ' gives -0.30, and 1041 - 1040.70 gives 0.30.
                    Roundf = Val(Grosstmp) - Val(GrossAmt)

                    Roundf = Format(Val(Roundf), "########0.00")

                    ' Writes the new totals onto the header with the new number through P_Db.
                    ' Paid, cash discount and freight are reset to zero. Both gross and Invamt get
                    ' the rounded amount.
                    P_Db.Execute("UPDATE " & Pno & " SET " & Pno & ".noitem = " & Val(NoItm) & ", " & Pno & ".total =" & Val(Total) & ", " & Pno & ".prodtax = " & Val(ProdTax) & ", " & Pno & ".proddis = " & Val(Proddis) & ", " & Pno & ".Paid = 0, " & Pno & ".cashdiscounton = 0, " & Pno & ".cashdiscountper = 0, " & Pno & ".cashdiscountamount = 0, " & Pno & ".frieght = 0, " & Pno & ".ExciseAmt = " & Val(ExciseAmt) & ", " & Pno & ".roundedoff = " & Val(Roundf) & ", " & Pno & ".gross = " & Val(Grosstmp) & " , " & Pno & ".Invamt = " & Val(Grosstmp) & " Where Ltrim(Rtrim(" & Pno & ".Sno)) = '" & Laxno.Trim & "'")
                    If Not Data_Pur Is Nothing Then Data_Pur.Close()
                End If

                ' Return lines point to their document through creditno, so that column is renamed
                ' to the new number. They are filtered on Taxtype rather than Taxper.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & Fcd & " In '" & P_Tdb & "' Select " & Replace(Fno, "creditno", "'" & Laxno & "' as creditno", 1, -1, vbBinaryCompare) & " From " & Fcd & " Where Ltrim(Rtrim(Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        ' As with the detail lines, each return line's product and tax type are
                        ' passed to the export checks.
                        StqRet = "Select " & Fcd & ".Pno1 As Pno1," & Fcd & ".Taxtype As Taxtype From " & Pno & " INNER JOIN " & Fcd & " On " & Pno & ".Sno = " & Fcd & ".Creditno Where Ltrim(Rtrim(" & Pno & ".Sno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & Fcd & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Data_Pur.Open(StqRet, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        P_Db1.Execute("INSERT Into " & Fcd & " In '" & P_Tdb & "' Select " & Replace(Fno, "creditno", "'" & Laxno & "' as creditno", 1, -1, vbBinaryCompare) & " From " & Fcd & " Where Ltrim(Rtrim(Creditno)) = '" & Sno.Trim & "'")
                        StqRetAll = "Select " & Fcd & ".* From " & Pno & " INNER JOIN " & Fcd & " On " & Pno & ".Sno = " & Fcd & ".Creditno Where Ltrim(Rtrim(" & Pno & ".Sno)) = '" & Sno.Trim & "'"
                        Data_Pur.Open(StqRetAll, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If

                    PurCt = Data_Pur.RecordCount

                    If PurCt > 0 Then
                        Do While Data_Pur.EOF = False
                            ChkPno1 = Data_Pur.Fields("Pno1").Value
                            Taxper = Data_Pur.Fields("Taxtype").Value
                            If Val(ChkPno1) > 0 Then Call Sk_CheckExportProduct(ChkPno1, P_Db, P_Db1, Con, con1, P_Tdb)
                            If Taxper.Trim <> "" Then Call Sk_CheckExportTaxPlan(Taxper, P_Db, P_Db1, Con, con1, P_Tdb)
                            Data_Pur.MoveNext()
                        Loop
                    End If

                    If Not Data_Pur Is Nothing Then Data_Pur.Close()

                    ' Groups return quantities (quantity plus free quantity) by product, batch and
                    ' status, so each status can be applied to stock separately.
                    If P_Rtx > 0 Then

                        Data_Pur.Open("Select " & Fcd & ".Pno1 As Pno1 ," & Fcd & ".Batchno As Batchno," & Fcd & ".Status As Status,Sum(" & Fcd & ".Quantity + " & Fcd & ".quantityfree) As Qty From " & Fcd & " Where Ltrim(Rtrim(" & Fcd & ".Creditno)) = '" & LTrim(RTrim(Sno)) & "' And Ltrim(Rtrim(" & Fcd & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & Fcd & ".Pno1," & Fcd & ".Batchno," & Fcd & ".Status", con1, ADODB.CursorTypeEnum.adOpenStatic)

                    Else

                        Data_Pur.Open("Select " & Fcd & ".Pno1 As Pno1 ," & Fcd & ".Batchno As Batchno," & Fcd & ".Status As Status,Sum(" & Fcd & ".Quantity + " & Fcd & ".quantityfree) As Qty From " & Fcd & " Where Ltrim(Rtrim(" & Fcd & ".Creditno)) = '" & Sno.Trim & "' Group By " & Fcd & ".Pno1," & Fcd & ".Batchno," & Fcd & ".Status", con1, ADODB.CursorTypeEnum.adOpenStatic)

                    End If

                    Ct = Data_Pur.RecordCount

                    If Ct > 0 Then
                        cntrt = 0
                        Do While Data_Pur.EOF = False
                            If IsDBNull(Data_Pur.Fields("Pno1").Value) = False Then
                                If Data_Pur.Fields("Pno1").Value.ToString <> "" Then
                                    Pno1 = Data_Pur.Fields("Pno1").Value
                                Else
                                    Pno1 = 0
                                End If
                            Else
                                Pno1 = 0
                            End If

                            If IsDBNull(Data_Pur.Fields("Batchno").Value) = False Then
                                If Data_Pur.Fields("Batchno").Value.ToString <> "" Then

                                    Batchno = Sk_SqlQuoteText(Data_Pur.Fields("Batchno").Value)

                                Else
                                    Batchno = ""
                                End If


                            Else
                                Batchno = ""
                            End If

                            If IsDBNull(Data_Pur.Fields("Qty").Value) = False Then
                                If Data_Pur.Fields("Qty").Value.ToString <> "" Then
                                    Quantity = Data_Pur.Fields("Qty").Value
                                Else
                                    Quantity = 0
                                End If
                            Else
                                Quantity = 0
                            End If

                            If IsDBNull(Data_Pur.Fields("Status").Value) = False Then
                                If Data_Pur.Fields("Status").Value.ToString <> "" Then
                                    Statusofgoods = Data_Pur.Fields("Status").Value
                                Else
                                    Statusofgoods = ""
                                End If
                            Else
                                Statusofgoods = ""
                            End If
                            ' Only returns with status "F" take quantity out of Stock. For
                            ' example, a stock of 52 with 5 returned gives 47.
                            If Statusofgoods = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Quantity) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim & "'")
                                StkAffected = P_Db.RecordsAffected
                                ' When no Stock row exists, the new row is seeded with the negated
                                ' quantity, so returning 5 creates a row with -5.
                                If Val(StkAffected) = 0 Then
                                    Quantity = -Val(Quantity)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Quantity) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim & "'")
                                End If
                            Else
                                ' For any other status the quantity is left alone. The no-op
                                ' update only checks whether a Stock row exists, and a missing one
                                ' is created with quantity 0.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim & "'")
                                StkAffected = P_Db.RecordsAffected
                                If Val(StkAffected) = 0 Then
                                    Quantity = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Quantity) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim & "'")
                                End If
                            End If
                            Data_Pur.MoveNext()
                        Loop
                    End If
                    If Not Data_Pur Is Nothing Then Data_Pur.Close()
                    ' Return totals are rebuilt only in the tax-filtered path. The line value is
                    ' quantity times rate1, and these returns have no excise term.
                    If P_Rtx > 0 Then
                        Data_Pur.Open("Select Count(" & Fcd & ".pno1) AS Nitem, Sum(" & Fcd & ".quantity * " & Fcd & ".rate1) AS Total, Sum(" & Fcd & ".taxamount) AS Tax, Sum(" & Fcd & ".discount) AS Dis From " & Fcd & " Where Ltrim(Rtrim(" & Fcd & ".Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & Fcd & ".Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        RetCt = Data_Pur.RecordCount
                        If RetCt > 0 Then

                            If IsDBNull(Data_Pur.Fields("Nitem").Value) = False Then
                                If Data_Pur.Fields("Nitem").Value.ToString <> "" Then
                                    CNoItm = Data_Pur.Fields("Nitem").Value
                                Else
                                    CNoItm = 0
                                End If
                            Else
                                CNoItm = 0
                            End If

                            If IsDBNull(Data_Pur.Fields("Total").Value) = False Then
                                If Data_Pur.Fields("Total").Value.ToString() <> "" Then
                                    CTotal = Format(Val(Data_Pur.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    CTotal = 0
                                End If
                            Else
                                CTotal = 0
                            End If

                            If IsDBNull(Data_Pur.Fields("Tax").Value) = False Then
                                If Data_Pur.Fields("Tax").Value.ToString <> "" Then
                                    CProdTax = Format(Val(Data_Pur.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    CProdTax = 0
                                End If
                            Else
                                CProdTax = 0
                            End If

                            If IsDBNull(Data_Pur.Fields("Dis").Value) = False Then
                                If Data_Pur.Fields("Dis").Value.ToString <> "" Then
                                    CProddis = Format(Val(Data_Pur.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    CProddis = 0
                                End If
                            Else
                                CProddis = 0
                            End If

                            ' Credit gross is line value plus tax minus discount, rounded the same
                            ' way as the purchase gross. A CGrossAmt of 210.40 gives a CGross of
                            ' 210 and a CRoundf of -0.40.
                            CGrossAmt = Val(CTotal) + Val(CProdTax) - Val(CProddis)
                            CGross = Fix(Val(CGrossAmt))
                            CGross = CGross + 0.5

                            If Val(CGross) > Val(CGrossAmt) Then
                                CGross = CGross - 0.5
                            ElseIf Val(CGross) < Val(CGrossAmt) Then
                                CGross = CGross + 0.5
                            End If

                            CRoundf = Val(CGross) - Val(CGrossAmt)
                            CRoundf = Format(Val(CRoundf), "########0.00")
                            ' The rounded return amount is stored as a negative freight figure on
                            ' the header. A CGross of 210 gives a frieght of -210.
                            frieght = -Val(CGross)

                            ' The purchase gross is recomputed net of the rounded return. 1040.30
                            ' - 210 = 830.30, which rounds to 830 with a roundedoff of -0.30.
                            GrossAmt = Val(Total) + Val(ExciseAmt) + Val(ProdTax) - Val(Proddis) - Val(CGross)
                            Grosstmp = Fix(Val(GrossAmt))
                            Grosstmp = Grosstmp + 0.5

                            If Val(Grosstmp) > Val(GrossAmt) Then
                                Grosstmp = Grosstmp - 0.5
                            ElseIf Val(Grosstmp) < Val(GrossAmt) Then
                                Grosstmp = Grosstmp + 0.5
                            End If

                            Roundf = Val(Grosstmp) - Val(GrossAmt)
                            Roundf = Format(Val(Roundf), "########0.00")

                            ' This update runs through P_Db1, not P_Db, and targets the header
                            ' carrying the new number. It overwrites the return fields together
                            ' with roundedoff and gross, but Invamt keeps the value written
                            ' earlier.
                            P_Db1.Execute("UPDATE " & Pno & " SET " & Pno & ".Cnoofitem = " & Val(CNoItm) & ", " & Pno & ".Camount =" & Val(CTotal) & ", " & Pno & ".Cprodtax = " & Val(CProdTax) & ", " & Pno & ".Cproddiscount = " & Val(CProddis) & ", " & Pno & ".frieght = " & Val(frieght) & ", " & Pno & ".Croundedoff = " & Val(CRoundf) & ", " & Pno & ".Cgross = " & Val(CGross) & ", " & Pno & ".roundedoff = " & Val(Roundf) & ", " & Pno & ".gross = " & Val(Grosstmp) & " Where Ltrim(Rtrim(" & Pno & ".Sno)) = '" & Laxno.Trim & "'")
                        End If
                        If Not Data_Pur Is Nothing Then Data_Pur.Close()

                    End If
                End If


                ' Counts only the headers that passed the free-number test and were copied.
                ImpCnt += 1
            End If

            mms = P_Name.ToString.ToUpper & " : " & Data_PurList.Fields("Sno").Value
            If Val(Px) > 0 Then

                If Selno.Trim <> "" Then

                    P_Db.Execute("UPDATE (" & Pno & " INNER JOIN " & Pcd & " ON " & Pno & ".Sno = " & Pcd & ".Sno) INNER JOIN stock ON (" & Pcd & ".batchno = stock.batchno) AND (" & Pcd & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & Pcd & ".qtybilled - " & Pcd & ".qtyfree - " & Pcd & ".qtyrepl) Where " & Pno & ".Sno In (" & Selno & ")")

                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & Pno & " INNER JOIN " & Fcd & " ON " & Pno & ".Sno = " & Fcd & ".creditno) INNER JOIN stock ON (" & Fcd & ".batchno = stock.batchno) AND (" & Fcd & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & Fcd & ".quantity + " & Fcd & ".quantityfree) Where " & Pno & ".Sno In (" & Selno & ")")
                    End If

                    P_Db.Execute("Delete * From " & Pno & " Where Ltrim(Rtrim(Sno)) In (" & Selno & ")")
                    P_Db.Execute("Delete * From " & Pcd & " Where Ltrim(Rtrim(Sno)) In (" & Selno & ")")

                    If P_Adj = True Then
                        P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & Selno & ") And Val(Type) In (" & AdjTyp & ")")
                    End If

                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & Fcd & " Where Ltrim(Rtrim(Creditno)) In (" & Selno & ")")
                    End If

                    If P_Name = "PURCHASE" Then
                        If Stype.Trim <> "" Then
                            P_Db.Execute("Delete * From " & Sdatadetail & " Where Ltrim(Rtrim(Sno)) In (" & Selno & ") And Stype = 'PUR'")
                        End If

                        If Sdetchrg.Trim <> "" Then
                            P_Db.Execute("Delete * From " & Sizedata & " Where Ltrim(Rtrim(rno)) In (" & Selno & ") And recordof = 'PUR'")
                        End If

                        If Sdchrg.Trim <> "" Then
                            P_Db.Execute("Delete * From " & Footerdetail & " Where Ltrim(Rtrim(mno)) In (" & Selno & ") And Type = 'PUR'")
                        End If

                    ElseIf P_Name = "TRANSFERIN" Then
                        If Stype.Trim <> "" Then
                            P_Db.Execute("Delete * From " & Sdatadetail & " Where Ltrim(Rtrim(Sno)) In (" & Selno & ") And Stype = 'TIN'")
                        End If

                        If Sdetchrg.Trim <> "" Then
                            P_Db.Execute("Delete * From " & Sizedata & " Where Ltrim(Rtrim(rno)) In (" & Selno & ") And recordof = 'TIN'")
                        End If

                        If Sdchrg.Trim <> "" Then
                            P_Db.Execute("Delete * From " & Footerdetail & " Where Ltrim(Rtrim(mno)) In (" & Selno & ") And Type = 'TIN'")
                        End If
                    End If

                End If

                If Not Data_PurList Is Nothing Then Data_PurList.Close()

                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & Laxno.ToUpper & "'")

                Exit Function
            End If

            ' Every listed document adds a key to DelList, made of the upper-case kind followed by
            ' the new number, whether it was copied or skipped.
            If DelList = "" Then
                DelList = "'" & P_Name.ToUpper & Laxno.ToUpper & "'"
            Else
                DelList = DelList & ",'" & P_Name.ToUpper & Laxno.ToUpper & "'"
            End If

            Data_PurList.MoveNext()
        Loop

        ' After the loop, all rows in XXX whose upper-cased sno matches a collected key are
        ' deleted in one statement.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & DelList & ")")

        Data_PurList.Close()

        ' The function has no declared return type, so the count comes back as an Object holding
        ' an Integer. It is 0 when nothing was copied.
        JK_ImportPurTinNEW = ImpCnt

        ' Resets locals before returning. The return value has already been assigned, so these
        ' lines do not change the result.
        Px = Nothing
        ImpCnt = Nothing
        frieght = Nothing
        CRoundf = Nothing
        CGross = Nothing
        CGrossAmt = Nothing
        CProddis = Nothing
        CProdTax = Nothing
        CTotal = Nothing
        CNoItm = Nothing
        RetCt = Nothing
        Statusofgoods = Nothing
        cntrt = Nothing
        Roundf = Nothing
        Grosstmp = Nothing
        GrossAmt = Nothing
        ExciseAmt = Nothing
        Proddis = Nothing
        ProdTax = Nothing
        Total = Nothing
        NoItm = Nothing
        StkAffected = Nothing
        Quantity = Nothing
        Batchno = Nothing
        Pno1 = Nothing
        Selno = Nothing
        Taxper = Nothing
        ChkPno1 = Nothing
        PurCt = Nothing
        Pcode = Nothing
        RecExtest = Nothing
        Sno = Nothing
        Laxno = Nothing
        NewMon2 = Nothing
        Ct = Nothing
        Sdetchrg = Nothing
        Sizedata = Nothing
        Stype = Nothing
        Sdatadetail = Nothing
        Sdchrg = Nothing
        Footerdetail = Nothing
        Fno = Nothing
        xsl = Nothing
        xfn = Nothing
        AdjTyp = Nothing
        Fcd = Nothing
        Pcd = Nothing
        Pno = Nothing
        Data_PurDet = Nothing
        Data_Pur = Nothing
        Data_PurList = Nothing
        Data_Retj = Nothing
        mms = Nothing
        tcnt = Nothing
        cnt = Nothing
        StOfes = Nothing
        StOfv = Nothing
        Stqfld = Nothing
        StqAll = Nothing
        StqQty = Nothing
        StqQtyAll = Nothing
        StqTot = Nothing
        StqRet = Nothing
        StqRetAll = Nothing
        tmstr = Nothing
        Exit Function

err_Renamed:
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles every apostrophe so the text can sit inside a single-quoted SQL literal, and turns
    ''' Nothing into an empty string. For example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function Sk_SqlQuoteText(ByVal p_Text As String) As String
        If p_Text Is Nothing Then Return ""
        Return p_Text.Replace("'", "''")
    End Function

End Module
