' Runs the clear-date screen kfrmclear. It loads money receipts, vouchers and journals that have
' no clear date yet, for one party and date range, into MSHFlexGrid1. The user types a clear date
' into grid column 4 through an overlaid text box, and the save writes those dates to the Clear
' and Cleardetail tables and onto each source row's cleardate. A new entry starts with
' K_Increament_Clear, which reserves the next sno by inserting a bare Clear row and keeps that
' number in the form's K_RejNo; K_EditAdd_Clear, K_Read_Clear and K_DeleteReject_Clear later fill,
' replace or drop that row. All database work goes through the shared Db object with DAO
' recordsets, and every routine runs under On Error Resume Next, so a failing statement is skipped
' and the routine carries on.
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll.Module1
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility.VB6
Module kmdlclear


    ''' <summary>
    ''' Declared without a type, so it is an Object. The routines below use the form's own Command1
    ''' button through the With block, not this field.
    ''' </summary>
    Public Command1
    ''' <summary>
    ''' Grid cell where the overlay editor was opened. K_Grid1_KeyPressClear sets them and
    ''' K_Text1_LostFocusClear goes back to them to write the edited text, even if the grid's
    ''' current cell has moved in the meantime. Both are Integer, because the As clause applies to
    ''' every name in the list.
    ''' </summary>
    Public gRow, gCol As Integer
    ''' <summary>
    ''' Resets kfrmclear for a blank entry: it empties the sno and both combo texts, sets every
    ''' masked date box to today, and rebuilds MSHFlexGrid1 as a header row plus one empty data row
    ''' with fixed widths, alignments and captions.
    ''' </summary>
    Sub K_Clear_Clear()
        On Error Resume Next
        With kfrmclear
            ' Today is turned into text by the current culture. K_ReadChequeDetail later slices
            ' MaskEdBox2 and MaskEdBox3 as dd/MM/yyyy, so the search expects that day-first
            ' layout.
            .Text1.Text = "" : .MaskEdBox1.Text = Today : .MaskEdBox2.Text = Today : .MaskEdBox3.Text = Today : .MaskEdBox4.Text = Today
            .Combo1.Text = "" : .Combo2.Text = ""
            ' Row 0 is the fixed header and row 1 is the blank row that K_ReadChequeDetail
            ' overwrites first when it reloads with kfor 0.
            .MSHFlexGrid1.Rows = 2 : .MSHFlexGrid1.Cols = 9
            .MSHFlexGrid1.ColWidth(0) = 1900
            .MSHFlexGrid1.ColWidth(1) = 1000
            .MSHFlexGrid1.ColWidth(2) = 1200
            .MSHFlexGrid1.ColWidth(3) = 1200
            .MSHFlexGrid1.ColWidth(4) = 1200
            .MSHFlexGrid1.ColWidth(5) = 1200
            .MSHFlexGrid1.ColWidth(6) = 1000
            .MSHFlexGrid1.ColWidth(7) = 3000
            .MSHFlexGrid1.ColWidth(8) = 1500

            .MSHFlexGrid1.ColAlignment(0) = 1 : .MSHFlexGrid1.ColAlignment(1) = 1 : .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignment(3) = 1 : .MSHFlexGrid1.ColAlignment(4) = 1 : .MSHFlexGrid1.ColAlignment(5) = 1
            ' Column 6, the amount, gets a different alignment value from the other eight columns.
            .MSHFlexGrid1.ColAlignment(6) = 7 : .MSHFlexGrid1.ColAlignment(7) = 1 : .MSHFlexGrid1.ColAlignment(8) = 1

            ' Other routines rely on this column order. Column 0 holds the type text, 1 the entry
            ' number, 4 the clear date that is edited and saved, and 5 the DD/CH date read by
            ' K_ClearDateLess_ThanC_CH_Date.
            .MSHFlexGrid1.TextMatrix(0, 0) = "Selection" : .MSHFlexGrid1.TextMatrix(0, 1) = "No" : .MSHFlexGrid1.TextMatrix(0, 2) = "Date"
            .MSHFlexGrid1.TextMatrix(0, 3) = "DD/CH No" : .MSHFlexGrid1.TextMatrix(0, 4) = "Clear Dt" : .MSHFlexGrid1.TextMatrix(0, 5) = "DD/CH Dt"
            .MSHFlexGrid1.TextMatrix(0, 6) = "Amt" : .MSHFlexGrid1.TextMatrix(0, 7) = "Party Name" : .MSHFlexGrid1.TextMatrix(0, 8) = "Bank Name"

            .MSHFlexGrid1.TextMatrix(1, 0) = "" : .MSHFlexGrid1.TextMatrix(1, 1) = "" : .MSHFlexGrid1.TextMatrix(1, 2) = ""
            .MSHFlexGrid1.TextMatrix(1, 3) = "" : .MSHFlexGrid1.TextMatrix(1, 4) = "" : .MSHFlexGrid1.TextMatrix(1, 5) = ""
            .MSHFlexGrid1.TextMatrix(1, 6) = "" : .MSHFlexGrid1.TextMatrix(1, 7) = "" : .MSHFlexGrid1.TextMatrix(1, 8) = ""
        End With
    End Sub
    ''' <summary>
    ''' Reserves the next serial number. It reads the highest sno in [clear], puts max plus one into
    ''' Text1 and inserts a Clear row that holds only that sno, so the number counts as taken before
    ''' the user fills anything. K_EditAdd_Clear later finds this row by Seek and edits it in place
    ''' instead of adding a new header.
    ''' </summary>
    Sub K_Increament_Clear()
        On Error Resume Next
        Dim K_slct As String = String.Empty, K_Rec As Recordset
        Dim K_val As Integer
        ' An aggregate query always returns one row, even on an empty table, so RecordCount is
        ' normally 1 and the empty case is handled by Val below.
        K_slct = "Select max(sno) as tot  From [clear]"
        K_Rec = Db.OpenRecordset(K_slct)
        K_val = K_Rec.RecordCount
        With kfrmclear
            If K_val > 0 Then
                ' For example, a highest sno of 41 gives 42. On an empty table max is Null, its
                ' ToString is empty, Val of that is 0 and the result is 1.
                .Text1.Text = Val(K_Rec.Fields("tot").Value.ToString()) + 1
            Else
                .Text1.Text = 1
            End If

            ' The number is read back through Val so the insert holds a bare numeric literal that
            ' matches the numeric sno.
            K_slct = "Insert into [clear] (sno) values(" & Val(.Text1.Text) & ")"
            Db.Execute(K_slct)

            ' Only a new entry, shown by the &Accept caption, records the reservation. In Modify
            ' mode K_RejNo is set to 0, so K_DeleteReject_Clear never removes a loaded record as
            ' if it were a leftover.
            If .Command1.Text = "&Accept" Then
                .K_RejNo = Val(.Text1.Text)
            Else
                .K_RejNo = 0
            End If
        End With
        ' The recordset is closed only when it was opened. Under On Error Resume Next a failed
        ' OpenRecordset leaves it as Nothing.
        If K_Rec IsNot Nothing Then
            K_Rec.Close()
        End If
        K_Rec = Nothing
        K_slct = Nothing
        K_val = Nothing
    End Sub
    ''' <summary>
    ''' Fills the two pick lists. Combo1 gets the three entry types in a fixed order and Combo2 gets
    ''' one line per party of account type 17, sorted by name.
    ''' </summary>
    Sub K_AddCombo_Clear()
        On Error Resume Next
        Dim K_slct As String = String.Empty
        Dim K_DB As Database = Db
        Dim K_Rec As Recordset
        K_slct = "select party.* from party WHERE ACCOUNTTYPE=17 order by party.pname "
        K_Rec = K_DB.OpenRecordset(K_slct)
        With kfrmclear
            .Combo1.Items.Clear()
            ' The order of these three items matters. K_ReadChequeDetail, K_Read_Clear and
            ' K_ReadChequeDetailApp address them by index 0, 1 and 2 for money, voucher and
            ' journal. Their text is written into grid column 0 and matched in upper case when
            ' saving or deleting.
            .Combo1.Items.Add("Money Receipt")
            .Combo1.Items.Add("Voucher")
            .Combo1.Items.Add("Journal")
            ' The first type is selected after every refill.
            .Combo1.SelectedIndex = 0
            .Combo2.Items.Clear()
            ' When no party matches, Combo2 is simply left empty.
            If K_Rec.RecordCount > 0 Then
                While K_Rec.EOF = False
                    ' Each entry is the party name, five spaces, then the code. K_Read_Clear
                    ' rebuilds the same layout for a saved party, and the code is later taken back
                    ' out of this text with Cutting.
                    .Combo2.Items.Add(K_Rec.Fields("pname").Value & "     " & K_Rec.Fields("pcode").Value)
                    K_Rec.MoveNext()
                End While
            End If
        End With
        K_DB = Nothing
        K_Rec = Nothing
        K_slct = Nothing
    End Sub
    ''' <summary>
    ''' Removes the sno reserved by K_Increament_Clear from both Clear and Cleardetail when K_RejNo
    ''' is nonzero, then sets K_RejNo to 0 so a second call does nothing. A zero K_RejNo means
    ''' nothing is reserved, which is the state after a save or after loading an existing record.
    ''' </summary>
    Sub K_DeleteReject_Clear()
        On Error Resume Next
        Dim K_DB As Database = Db
        Dim rej As Integer
        With kfrmclear
            rej = .K_RejNo
            If rej <> 0 Then
                Dim K_slct As String = String.Empty
                K_slct = "delete from clear where sno=" & rej.ToString()
                K_DB.Execute(K_slct)
                K_slct = "delete from Cleardetail where sno=" & rej.ToString()
                K_DB.Execute(K_slct)
                .K_RejNo = 0
            End If
        End With
        K_DB = Nothing
    End Sub
    ''' <summary>
    ''' Lists every saved clear record in MSHFlexGrid3 with its serial number, saved date, the types
    ''' it covers, its date range and its party name, then shows the list so the user can pick one.
    ''' If Clear has no rows, a message box appears instead.
    ''' </summary>
    Sub K_Clear_List()
        On Error Resume Next
        Dim row As Integer
        Dim K_Selec As String = String.Empty
        Dim sno1 As Integer
        Dim K_DB As Database = Db
        Dim K_Rs As Recordset, cleardetail As Recordset, NewRecordset As Recordset, pr As Recordset
        Dim str1 As String = String.Empty
        ' Opening the table on its sno index makes the loop below visit records in sno order. The
        ' party table is opened on index party1 so Seek can find names by pcode.
        K_Rs = K_DB.OpenRecordset("Clear", RecordsetTypeEnum.dbOpenTable)
        K_Rs.Index = "sno"
        pr = K_DB.OpenRecordset("party", RecordsetTypeEnum.dbOpenTable)
        pr.Index = "party1"
        With kfrmclear
            ' The column count is one more than the number of fields in Clear, but only the first
            ' six headers, widths and alignments are set.
            .MSHFlexGrid3.Cols = K_Rs.Fields.Count + 1 : .MSHFlexGrid3.Rows = 1
            .MSHFlexGrid3.TextMatrix(0, 0) = "S NO" : .MSHFlexGrid3.TextMatrix(0, 1) = "S Date" : .MSHFlexGrid3.TextMatrix(0, 2) = "Selection"
            .MSHFlexGrid3.TextMatrix(0, 3) = "From Date" : .MSHFlexGrid3.TextMatrix(0, 4) = "To Date" : .MSHFlexGrid3.TextMatrix(0, 5) = "Bank Name"

            .MSHFlexGrid3.ColWidth(0) = 1000 : .MSHFlexGrid3.ColWidth(1) = 1200 : .MSHFlexGrid3.ColWidth(2) = 3500
            .MSHFlexGrid3.ColWidth(3) = 1200 : .MSHFlexGrid3.ColWidth(4) = 1200 : .MSHFlexGrid3.ColWidth(5) = 3000
            .MSHFlexGrid3.ColAlignment(0) = 1 : .MSHFlexGrid3.ColAlignment(1) = 1 : .MSHFlexGrid3.ColAlignment(3) = 1 : .MSHFlexGrid3.ColAlignment(4) = 1
            If K_Rs.RecordCount > 0 Then
                K_Rs.MoveFirst()
                While K_Rs.EOF = False
                    ' The row reserved for an unfinished new entry is skipped, so the list shows
                    ' only saved records. Fields(0) is the value compared with K_RejNo.
                    If .K_RejNo <> K_Rs.Fields(0).Value Then
                        sno1 = K_Rs.Fields("sno").Value
                        ' The Selection column is built from the distinct types stored in
                        ' Cleardetail for this sno, each followed by a hyphen, such as Money
                        ' Receipt-Voucher-.
                        str1 = "select distinct(selection) from cleardetail where cleardetail.sno=" & sno1
                        cleardetail = K_DB.OpenRecordset(str1)
                        K_Selec = ""
                        While cleardetail.EOF = False
                            K_Selec = K_Selec & cleardetail.Fields(0).Value & "-"
                            cleardetail.MoveNext()
                        End While
                        K_Selec = Mid(K_Selec, 1, K_Selec.Length - 0)
                        ' The grid grows by one row per record and the new last row is filled.
                        .MSHFlexGrid3.Rows = .MSHFlexGrid3.Rows + 1 : row = .MSHFlexGrid3.Rows - 1
                        .MSHFlexGrid3.TextMatrix(row, 0) = K_Rs.Fields("sno").Value
                        ' A null date leaves the cell empty. Otherwise the stored value goes
                        ' through its text form and CDate, so it is shown in the current culture's
                        ' date layout.
                        If IsDBNull(K_Rs.Fields("sdate").Value) = False Then
                            .MSHFlexGrid3.TextMatrix(row, 1) = CDate(K_Rs.Fields("sdate").Value.ToString())
                        Else
                            .MSHFlexGrid3.TextMatrix(row, 1) = ""
                        End If
                        .MSHFlexGrid3.TextMatrix(row, 2) = K_Selec
                        If IsDBNull(K_Rs.Fields("fromdate").Value) = False Then
                            .MSHFlexGrid3.TextMatrix(row, 3) = CDate(K_Rs.Fields("fromdate").Value.ToString())
                        Else
                            .MSHFlexGrid3.TextMatrix(row, 3) = ""
                        End If
                        If IsDBNull(K_Rs.Fields("todate").Value) = False Then
                            .MSHFlexGrid3.TextMatrix(row, 4) = CDate(K_Rs.Fields("todate").Value.ToString())
                        Else
                            .MSHFlexGrid3.TextMatrix(row, 4) = ""
                        End If
                        ' If the stored pcode has no party row, NoMatch is true and the Bank Name
                        ' cell stays empty.
                        pr.Seek("=", K_Rs.Fields("pcode").Value)
                        If pr.NoMatch = False Then
                            .MSHFlexGrid3.TextMatrix(row, 5) = (pr.Fields("pname").Value)
                        End If
                    End If
                    K_Rs.MoveNext()
                End While
                ' Row 0 becomes the fixed header. The grid and Frame15 are made visible only on
                ' this branch, and focus moves to the grid for picking.
                .MSHFlexGrid3.FixedRows = 1 : .MSHFlexGrid3.Visible = True
                .Frame15.Visible = True
                .MSHFlexGrid3.Focus()
            Else
                ' Reached only when the Clear table has no rows at all.
                MsgBox("No Esisting Record")
            End If
        End With
        row = Nothing
        K_Selec = Nothing
        sno1 = Nothing
        K_DB = Nothing
        K_Rs = Nothing
        cleardetail = Nothing
        NewRecordset = Nothing
        pr = Nothing
        str1 = Nothing
    End Sub
    ''' <summary>
    ''' Opens the overlay editor over the grid's current cell for any key except Escape (27). The
    ''' cell is first stored in gRow and gCol, so K_Text1_LostFocusClear knows where to write the
    ''' text back.
    ''' </summary>
    Sub K_Grid1_KeyPressClear(ByRef KeyAscii As Short, ByRef Grid1 As Object, ByRef Text1 As Object)
        On Error Resume Next
        If KeyAscii = 27 Then
            Exit Sub
        End If
        gRow = Grid1.row
        gCol = Grid1.col
        clearDateInput(Grid1, Text1)
    End Sub
    ''' <summary>
    ''' Closes the overlay editor. A positive Esc forces a cancel, Enter (13) commits the text and
    ''' Escape (27) discards it, and in each case focus goes back to the grid. Any other key leaves
    ''' the editor open.
    ''' </summary>
    Sub K_Text1_KeyPressClear(ByRef KeyAscii As Short, ByRef Grid1 As Object, ByRef Text1 As Object, Optional ByRef Esc As Object = 0)
        On Error Resume Next
        ' Esc is an Object compared as a number. Its default of 0 means no cancel is forced.
        If Esc > 0 Then
            K_Text1_LostFocusClear(Grid1, Text1, 27)
            Grid1.Focus()
        Else
            If KeyAscii = 13 Or KeyAscii = 27 Then
                K_Text1_LostFocusClear(Grid1, Text1, KeyAscii)
                Grid1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the editor text into the cell stored in gRow and gCol, unless escp is 27, and then
    ''' hides the editor. Grid1.Text only reaches the current cell, so the current row and column
    ''' are saved first, moved to the stored cell, and restored afterwards.
    ''' </summary>
    Sub K_Text1_LostFocusClear(ByRef Grid1 As Object, ByRef Text1 As Object, Optional ByRef escp As Object = 0)
        On Error Resume Next
        Dim a1 As Integer, a2 As Integer
        a1 = Grid1.row
        a2 = Grid1.col
        Grid1.row = gRow
        Grid1.col = gCol
        ' Escape skips this assignment, so the cell keeps its old value.
        If escp <> 27 Then Grid1.Text = Text1.Text
        ' The caret is reset to the start so the box is tidy when clearDateInput shows it again.
        Text1.SelStart = 0
        Text1.Visible = False
        Grid1.row = a1
        Grid1.col = a2
        a1 = 0 : a2 = 0
    End Sub
    ''' <summary>
    ''' Searches money receipts, vouchers and journals whose mop is H or D, whose mdate lies between
    ''' MaskEdBox2 and MaskEdBox3, whose cleardate is still null and that have a detail line for the
    ''' party in Combo2. Each match becomes a grid row with type, number, dates, amount, other party
    ''' and bank. With kfor 0 the grid is reset first; otherwise new rows go after the existing
    ''' ones.
    ''' </summary>
    Sub K_ReadChequeDetail(Optional ByRef kfor As Object = 0)
        On Error Resume Next
        Dim j, k As Integer, K_Fdate As String = String.Empty, K_Tdate As String = String.Empty
        Dim Sql_r As String = String.Empty
        Dim K_DB As Database = Db
        Dim K_Rs, K_Rs_1, K_RS_party As Recordset
        Dim Sql_rV As String = String.Empty
        Dim Sql_r1 As String = String.Empty
        Dim Sql_r2 As String = String.Empty
        Dim K_RecordsetNew1 As Recordset, K_RecordsetNew2 As Recordset, K_RecordsetNew3 As Recordset
        Dim K_BnRec_1(2) As Boolean
        K_RS_party = K_DB.OpenRecordset("party", RecordsetTypeEnum.dbOpenTable)
        ' The from and to dates are read as dd/MM/yyyy text. Each query rebuilds them as
        ' #MM/dd/yyyy# from characters 4–5, then 1–2, then 7–10, because Access date literals put
        ' the month first.
        K_Fdate = kfrmclear.MaskEdBox2.Text : K_Tdate = kfrmclear.MaskEdBox3.Text
        K_RS_party.Index = "party1"
        Dim readData As Boolean, K_Sel As Integer
        Dim K_RowCount As Integer
        With kfrmclear
            ' The party code is taken from the Combo2 entry text with Cutting and Val. It goes
            ' into the subqueries unquoted, so it is always numeric and an unreadable entry gives
            ' 0.
            K_Sel = Val(Cutting(.Combo2))
            ' kfor 0 blanks row 1 and sets K_RowCount to 2, so the first record found lands in row
            ' 1 instead of below it.
            If kfor = 0 Then
                .MSHFlexGrid1.TextMatrix(1, 0) = ""
                .MSHFlexGrid1.TextMatrix(1, 1) = ""
                .MSHFlexGrid1.TextMatrix(1, 2) = ""
                .MSHFlexGrid1.TextMatrix(1, 3) = ""
                .MSHFlexGrid1.TextMatrix(1, 4) = ""
                .MSHFlexGrid1.TextMatrix(1, 5) = ""
                .MSHFlexGrid1.TextMatrix(1, 6) = ""
                .MSHFlexGrid1.TextMatrix(1, 7) = ""
                .MSHFlexGrid1.TextMatrix(1, 8) = ""
                K_RowCount = 2
            Else
                ' When appending, a filled row 1 gives offset 1, so each record goes into the
                ' newly added last row. A blank row 1 gives offset 2, so that row is reused.
                If .MSHFlexGrid1.TextMatrix(1, 0) <> "" Then K_RowCount = 1 Else K_RowCount = 2
            End If

            ' The per-type branch runs only when two or more types are checked, because Count - 1
            ' must be above zero. With none or one checked, the else branch builds all three
            ' queries, so a single checked type gives the same rows as checking all three.
            If (.Combo1.CheckedItems.Count - 1) > 0 Then
                For j = 0 To .Combo1.Items.Count - 1
                    If .Combo1.GetItemChecked(j) = True Then
                        If j = 0 Then
                            ' The subquery keeps only receipts with at least one moneydetail line
                            ' for the party. Sorting on val(mno) orders numbers numerically within
                            ' each date, so 9 comes before 10.
                            Sql_r = "select [money].* from [money] where mop in('H','D') and   [money].mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and [money].mno in(select moneydetail.mno from moneydetail where moneydetail.pcode=" & K_Sel & ") order by mdate,val(mno)"

                        ElseIf j = 1 Then
                            ' Same filter as for money, but against voucher and voucherdetail.
                            Sql_rV = "select voucher.* from voucher where mop in('H','D') and   voucher.mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and voucher.mno in(select voucherdetail.mno from voucherdetail where voucherdetail.pcode=" & K_Sel & ") order by mdate,val(mno)"

                        ElseIf j = 2 Then
                            ' Same filter again, against journal and journaldetail.
                            Sql_r2 = "select journal.* from journal where mop in('H','D') and   journal.mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and journal.mno in(select journaldetail.mno from journaldetail where journaldetail.pcode=" & K_Sel & ") order by mdate,val(mno)"
                        End If
                    End If
                Next
            Else
                ' Every index from 0 to the item count minus one is visited, so the three queries
                ' are built whatever is checked.
                For j = 0 To .Combo1.Items.Count - 1
                    If j = 0 Then
                        Sql_r = "select [money].* from [money] where mop in('H','D') and   [money].mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and [money].mno in(select moneydetail.mno from moneydetail where moneydetail.pcode=" & K_Sel & ") order by mdate,val(mno)"

                    ElseIf j = 1 Then
                        Sql_rV = "select voucher.* from voucher where mop in('H','D') and   voucher.mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and voucher.mno in(select voucherdetail.mno from voucherdetail where voucherdetail.pcode=" & K_Sel & ") order by mdate,val(mno)"

                    ElseIf j = 2 Then
                        Sql_r2 = "select journal.* from journal where mop in('H','D') and   journal.mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and journal.mno in(select journaldetail.mno from journaldetail where journaldetail.pcode=" & K_Sel & ") order by mdate,val(mno)"
                    End If
                Next
            End If
        End With
        ' An empty query string means that type was not requested. Its flag in K_BnRec_1 is set,
        ' so the matching block below is skipped with GoTo and its recordset, left as Nothing, is
        ' never touched.
        If Sql_r = "" Then
            K_RecordsetNew1 = Nothing
            K_BnRec_1(0) = True
        Else
            K_RecordsetNew1 = K_DB.OpenRecordset(Sql_r)
            K_BnRec_1(0) = False
        End If
        If Sql_rV = "" Then
            K_RecordsetNew2 = Nothing
            K_BnRec_1(1) = True
        Else
            K_RecordsetNew2 = K_DB.OpenRecordset(Sql_rV)

            K_BnRec_1(1) = False
        End If
        If Sql_r2 = "" Then
            K_RecordsetNew3 = Nothing
            K_BnRec_1(2) = True
        Else
            K_RecordsetNew3 = K_DB.OpenRecordset(Sql_r2)

            K_BnRec_1(2) = False
        End If
        With kfrmclear
            ' Going back to two rows drops the rows of an earlier search, so the new results start
            ' again at row 1.
            If kfor = 0 Then
                .MSHFlexGrid1.Rows = 2
            End If

            ' The labels PUT2, PUT3 and PUT4 each start the next type's block, so a skipped type
            ' does not stop the later ones.
            If K_BnRec_1(0) = True Then GoTo PUT2
            If K_RecordsetNew1.RecordCount > 0 Then
                K_RecordsetNew1.MoveFirst()
                readData = True
                Do While K_RecordsetNew1.EOF = False
                    ' For example, with K_RowCount 2 the first record raises Rows from 2 to 3 and
                    ' writes row 1, and the second raises it to 4 and writes row 2. One spare row
                    ' always trails the data until PUT4 removes it.
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1 : k = .MSHFlexGrid1.Rows - K_RowCount
                    Dim K_ComboText As String = String.Empty
                    ' Column 0 gets the list item's own text. K_EditAdd_Clear upper-cases this
                    ' text to decide which source table to update.
                    K_ComboText = .Combo1.Items(0)
                    .MSHFlexGrid1.TextMatrix(k, 0) = K_ComboText
                    If IsDBNull(K_RecordsetNew1.Fields("mno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 1) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 1) = K_RecordsetNew1.Fields("mno").Value
                    End If
                    If IsDBNull(K_RecordsetNew1.Fields("mdate").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 2) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 2) = K_RecordsetNew1.Fields("mdate").Value
                    End If
                    If IsDBNull(K_RecordsetNew1.Fields("mopno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 3) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 3) = K_RecordsetNew1.Fields("mopno").Value
                    End If

                    ' The amount and other party come from the receipt's Cr detail line, and only
                    ' the first returned row is read. The credit amount is used when it is above
                    ' zero, otherwise the debit; for example 1500 is shown as 1500.00.
                    Sql_r1 = "select cramount as [crtot], dramount as [drtot], party.pname from moneydetail left join party on moneydetail.pcode=party.pcode where mno='" & K_RecordsetNew1.Fields("mno").Value & "' and moneydetail.acctype='Cr'"
                    K_Rs_1 = K_DB.OpenRecordset(Sql_r1)
                    If K_Rs_1.Fields("crtot").Value > 0 Then
                        .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("crtot").Value, "#######0.00")
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("drtot").Value, "#######0.00")
                    End If
                    If IsDBNull(K_RecordsetNew1.Fields("mopbank").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 8) = K_RecordsetNew1.Fields("mopbank").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 8) = ""
                    End If
                    If IsDBNull(K_RecordsetNew1.Fields("mopdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 5) = K_RecordsetNew1.Fields("mopdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 5) = ""
                    End If
                    If IsDBNull(K_Rs_1.Fields("pname").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 7) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 7) = K_Rs_1.Fields("pname").Value
                    End If
                    K_RecordsetNew1.MoveNext()
                Loop
            End If
' Voucher block. It runs whenever a voucher query was built, whether or not the money block ran.
PUT2:

            If K_BnRec_1(1) = True Then GoTo PUT3
            If K_RecordsetNew2.RecordCount > 0 Then
                K_RecordsetNew2.MoveFirst()
                readData = True

                Do While K_RecordsetNew2.EOF = False

                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                    k = .MSHFlexGrid1.Rows - K_RowCount

                    Dim K_ComboText As String = String.Empty
                    K_ComboText = .Combo1.Items(1)
                    .MSHFlexGrid1.TextMatrix(k, 0) = K_ComboText

                    If IsDBNull(K_RecordsetNew2.Fields("mno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 1) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 1) = K_RecordsetNew2.Fields("mno").Value
                    End If

                    If IsDBNull(K_RecordsetNew2.Fields("mdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 2) = K_RecordsetNew2.Fields("mdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 2) = ""
                    End If

                    If IsDBNull(K_RecordsetNew2.Fields("mopno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 3) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 3) = K_RecordsetNew2.Fields("mopno").Value
                    End If
                    If IsDBNull(K_RecordsetNew2.Fields("cleardate").Value) = False Then
                        ' Formatted day first, the same layout that K_Read_Clear shows and that
                        ' the save reads back.
                        .MSHFlexGrid1.TextMatrix(k, 4) = Format(K_RecordsetNew2.Fields("cleardate").Value, "dd/MM/yyyy")
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 4) = ""
                    End If

                    ' Vouchers take amount and party from their Dr detail line instead of the Cr
                    ' line used for receipts.
                    Sql_r1 = "select cramount as[crtot], dramount as[drtot], party.pname from voucherdetail  left join party on voucherdetail.pcode=party.pcode where mno='" & K_RecordsetNew2.Fields("mno").Value & "'  and voucherdetail.acctype='Dr'"
                    K_Rs_1 = K_DB.OpenRecordset(Sql_r1)
                    If K_Rs_1.RecordCount >= 0 Then
                        If K_Rs_1.Fields("crtot").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("crtot").Value, "#######0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("drtot").Value, "#######0.00")
                        End If
                    End If

                    If IsDBNull(K_RecordsetNew2.Fields("mopbank").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 8) = K_RecordsetNew2.Fields("mopbank").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 8) = ""
                    End If

                    If IsDBNull(K_RecordsetNew2.Fields("mopdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 5) = K_RecordsetNew2.Fields("mopdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 5) = ""
                    End If
                    If IsDBNull(K_Rs_1.Fields("pname").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 7) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 7) = K_Rs_1.Fields("pname").Value
                    End If
                    K_RecordsetNew2.MoveNext()

                Loop

            End If
PUT3:

            ' Journal block. It is skipped when no journal query was built.
            If K_BnRec_1(2) = True Then GoTo PUT4
            If K_RecordsetNew3.RecordCount > 0 Then
                K_RecordsetNew3.MoveFirst()
                readData = True

                Do While K_RecordsetNew3.EOF = False

                    ' The same offset arithmetic continues, so journal rows follow any money and
                    ' voucher rows already added.
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1 : k = .MSHFlexGrid1.Rows - K_RowCount
                    Dim K_ComboText As String = String.Empty
                    K_ComboText = .Combo1.Items(2)
                    .MSHFlexGrid1.TextMatrix(k, 0) = K_ComboText

                    .MSHFlexGrid1.TextMatrix(k, 1) = K_RecordsetNew3.Fields("mno").Value
                    If IsDBNull(K_RecordsetNew3.Fields("mdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 2) = K_RecordsetNew3.Fields("mdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 2) = ""
                    End If
                    .MSHFlexGrid1.TextMatrix(k, 3) = K_RecordsetNew3.Fields("mopno").Value

                    If IsDBNull(K_RecordsetNew3.Fields("cleardate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 4) = Format(K_RecordsetNew3.Fields("cleardate").Value, "dd/MM/yyyy")
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 4) = ""
                    End If

                    ' Journals have no Cr or Dr filter. The first detail line of any party other
                    ' than the selected one supplies the amount and name, which gives the entry's
                    ' counterpart.
                    Sql_r1 = "select cramount as [crtot], dramount as [drtot], party.pname from journaldetail left join party on journaldetail.pcode=party.pcode where journaldetail.mno='" & K_RecordsetNew3.Fields("mno").Value & "' and journaldetail.pcode<>" & K_Sel
                    K_Rs_1 = K_DB.OpenRecordset(Sql_r1)
                    If K_Rs_1.Fields("crtot").Value > 0 Then
                        .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("crtot").Value, "#######0.00")
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("drtot").Value, "#######0.00")
                    End If

                    If IsDBNull(K_RecordsetNew3.Fields("mopbank").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 8) = K_RecordsetNew3.Fields("mopbank").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 8) = ""
                    End If

                    If IsDBNull(K_RecordsetNew3.Fields("mopdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 5) = K_RecordsetNew3.Fields("mopdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 5) = ""
                    End If
                    If IsDBNull(K_Rs_1.Fields("pname").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 7) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 7) = K_Rs_1.Fields("pname").Value
                    End If
                    K_RecordsetNew3.MoveNext()

                Loop

            End If
PUT4:
            ' Runs only when at least one type returned records. The spare trailing row is dropped
            ' if its type cell is blank; for example, Rows 5 with rows 1–3 filled and row 4 blank
            ' becomes Rows 4.
            If readData = True Then
                If .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 0) = "" Then
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                End If
                ' Moves the current cell down column 4 of each data row, then leaves row 1 current
                ' so editing starts at the top.
                For j = 1 To .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.Col = 4 : .MSHFlexGrid1.Row = j
                Next
                .MSHFlexGrid1.Row = 1
            End If
        End With
        Sql_r1 = Nothing
        k = Nothing
        j = Nothing
        K_Tdate = Nothing
        K_Fdate = Nothing
        K_DB = Nothing
        K_Rs = Nothing
        K_Rs_1 = Nothing
        K_RS_party = Nothing
        Sql_r = Nothing
        Sql_rV = Nothing
        Sql_r2 = Nothing
        K_RecordsetNew1 = Nothing
        K_RecordsetNew2 = Nothing
        K_RecordsetNew3 = Nothing
        K_BnRec_1(2) = Nothing
        readData = False
        K_Sel = Nothing
        K_RowCount = Nothing
    End Sub
    ''' <summary>
    ''' Saves the form. It writes the Clear header for the sno in Text1, replaces all of its
    ''' Cleardetail lines with one per grid row whose column 4 holds a date, and copies that date
    ''' onto the source money, voucher or journal row. When the header already exists, including a
    ''' row reserved by K_Increament_Clear, the old detail lines first set their source cleardate
    ''' back to null, so entries taken out of the grid become uncleared again.
    ''' </summary>
    Sub K_EditAdd_Clear()
        On Error Resume Next
        Dim K_Date As Date, k As Integer, K_Slct As String = String.Empty, K_No As String = String.Empty
        Dim K_Code As Integer, K_Sno As Integer
        Dim K_DB As Database = Db
        Dim k_rs As Recordset = K_DB.OpenRecordset("Clear", RecordsetTypeEnum.dbOpenTable)
        Dim k_rs1 As Recordset = K_DB.OpenRecordset("Cleardetail", RecordsetTypeEnum.dbOpenTable)
        Dim k_rs2 As Recordset
        ' Both tables are searched on their sno index. In Cleardetail one Seek lands on the first
        ' line of a header, and MoveNext walks the rest in index order.
        k_rs.Index = "sno" : k_rs1.Index = "sno"
        ' The party code is taken from the Combo2 text, as in K_ReadChequeDetail.
        K_Code = Val(Cutting(kfrmclear.Combo2))
        With kfrmclear
            K_Sno = Val(.Text1.Text)
            k_rs.Seek("=", K_Sno)
            If k_rs.NoMatch = False Then
                ' Edit branch: a header with this sno exists, either saved earlier or reserved for
                ' this new entry.
                k_rs.Edit()
                k_rs.Fields("sdate").Value = .MaskEdBox1.Text
                k_rs.Fields("pcode").Value = K_Code
                k_rs.Fields("fromdate").Value = .MaskEdBox2.Text
                k_rs.Fields("todate").Value = .MaskEdBox3.Text
                k_rs.Update(, False)
                k_rs1.Seek("=", K_Sno)
                If k_rs1.NoMatch = False Then
                    ' Keeps going while the current line still belongs to this sno, and stops at
                    ' the next sno or at EOF.
                    Do While k_rs1.Fields("sno").Value = K_Sno
                        ' The entry number is quoted with any single quote doubled, so A'1 becomes
                        ' 'A''1' and stays one string literal.
                        K_No = "'" & Replace(k_rs1.Fields("no").Value & "", "'", "''") & "'"
                        ' The stored type text picks the source table. Only this first comparison
                        ' also trims spaces.
                        If k_rs1.Fields("selection").Value.ToString.Trim.ToUpper = "MONEY RECEIPT" Then
                            K_Slct = "update [money] set cleardate=null where mno=" & K_No
                        ElseIf k_rs1.Fields("selection").Value.ToString.ToUpper = "VOUCHER" Then
                            K_Slct = "update voucher set cleardate=null where mno=" & K_No
                        ElseIf k_rs1.Fields("selection").Value.ToString.ToUpper = "JOURNAL" Then
                            K_Slct = "update journal set cleardate=null where mno=" & K_No
                        End If
                        K_DB.Execute(K_Slct)
                        k_rs1.MoveNext()
                        If k_rs1.EOF = True Then Exit Do
                    Loop
                End If
                ' All old lines are deleted once their source dates are reset, so the grid becomes
                ' the only source for the new lines.
                K_DB.Execute("delete from Cleardetail where sno=" & K_Sno)
                For k = 1 To .MSHFlexGrid1.Rows - 1
                    ' Rows whose Clear Dt cell is not a valid date are skipped, so blanking that
                    ' cell in the grid removes the entry from the saved set.
                    If IsDate(.MSHFlexGrid1.TextMatrix(k, 4)) Then
                        If .MSHFlexGrid1.TextMatrix(k, 4) <> "" Then
                            ' Each new line stores the sno, the type text from column 0, the clear
                            ' date and the entry number from column 1.
                            K_Date = .MSHFlexGrid1.TextMatrix(k, 4) : k_rs1.AddNew()
                            k_rs1.Fields("sno").Value = K_Sno
                            k_rs1.Fields("selection").Value = .MSHFlexGrid1.TextMatrix(k, 0)
                            If K_Date = "" Then K_Date = (System.DBNull.Value.ToString())
                            k_rs1.Fields("Cleardate").Value = K_Date
                            k_rs1.Fields("no").Value = .MSHFlexGrid1.TextMatrix(k, 1)
                            k_rs1.Update(, False)
                            ' The same cell text goes quoted into the update, and the database
                            ' reads it back as a date. The number is quoted the same way as above.
                            K_Date = .MSHFlexGrid1.TextMatrix(k, 4) : K_No = "'" & Replace(.MSHFlexGrid1.TextMatrix(k, 1), "'", "''") & "'"
                            If .MSHFlexGrid1.TextMatrix(k, 0).ToUpper = "MONEY RECEIPT" Then
                                K_Slct = "update [money] set cleardate='" & K_Date & "' where mno=" & K_No
                            ElseIf .MSHFlexGrid1.TextMatrix(k, 0).ToUpper = "VOUCHER" Then
                                K_Slct = "update voucher set cleardate='" & K_Date & "' where mno=" & K_No
                            ElseIf .MSHFlexGrid1.TextMatrix(k, 0).ToUpper = "JOURNAL" Then
                                K_Slct = "update journal set cleardate='" & K_Date & "' where mno=" & K_No
                            End If
                            K_DB.Execute(K_Slct) : K_Slct = ""

                        End If
                    End If
                Next
                ' Audit entry for the edit. The value 2 goes with the Edit label here, while the
                ' entry branch passes 1 and delete passes 3.
                PmsUtl.WriteUserlog_Thread("Voucher Clear Date" & " Edit", K_Sno.ToString, "ACCOUNTS", "", "", "", "", "", Nothing, 2, 0)
                ' The record is saved, so its sno is no longer a leftover and must not be deleted
                ' further down.
                .K_RejNo = 0
            Else
                ' Add branch: no header has this sno, so a new one is created and logged as an
                ' entry.
                k_rs.AddNew() : k_rs.Fields("sno").Value = Val(K_Sno)
                k_rs.Fields("sdate").Value = .MaskEdBox1.Text
                k_rs.Fields("pcode").Value = K_Code
                k_rs.Fields("fromdate").Value = .MaskEdBox2.Text
                k_rs.Fields("todate").Value = .MaskEdBox3.Text
                k_rs.Update(, False) : PmsUtl.WriteUserlog_Thread("Voucher Clear Date" & " Entry", K_Sno.ToString, "ACCOUNTS", "", "", "", "", "", Nothing, 1, 0)
                ' Removes any lines already stored under this sno before the grid rows are added.
                K_DB.Execute("delete from Cleardetail where sno=" & K_Sno)
                For k = 1 To .MSHFlexGrid1.Rows - 1
                    If IsDate(.MSHFlexGrid1.TextMatrix(k, 4)) Then
                        If .MSHFlexGrid1.TextMatrix(k, 4) <> "" Then
                            K_Date = .MSHFlexGrid1.TextMatrix(k, 4) : k_rs1.AddNew()
                            k_rs1.Fields("sno").Value = K_Sno
                            k_rs1.Fields("selection").Value = .MSHFlexGrid1.TextMatrix(k, 0)
                            If K_Date = "" Then
                                K_Date = (System.DBNull.Value.ToString())
                            End If
                            k_rs1.Fields("Cleardate").Value = K_Date
                            k_rs1.Fields("no").Value = .MSHFlexGrid1.TextMatrix(k, 1)
                            k_rs1.Update(, False)
                            K_Date = .MSHFlexGrid1.TextMatrix(k, 4) : K_No = "'" & Replace(.MSHFlexGrid1.TextMatrix(k, 1), "'", "''") & "'"
                            If .MSHFlexGrid1.TextMatrix(k, 0).ToUpper = "MONEY RECEIPT" Then
                                K_Slct = "update [money] set cleardate='" & K_Date & "' where mno=" & K_No
                            ElseIf .MSHFlexGrid1.TextMatrix(k, 0).ToUpper = "VOUCHER" Then
                                K_Slct = "update voucher set cleardate='" & K_Date & "' where mno=" & K_No
                            ElseIf .MSHFlexGrid1.TextMatrix(k, 0).ToUpper = "JOURNAL" Then
                                K_Slct = "update journal set cleardate='" & K_Date & "' where mno=" & K_No
                            End If
                            K_DB.Execute(K_Slct) : K_Slct = ""
                        End If
                    End If
                Next
            End If
            ' If K_RejNo still names a reserved sno after the save, that header row is deleted
            ' here. After the edit branch K_RejNo is already 0, so nothing happens.
            K_Sno = .K_RejNo
            If K_Sno <> 0 Then
                k_rs.Seek("=", K_Sno)
                If k_rs.NoMatch = False Then
                    k_rs.Delete()
                    .K_RejNo = 0
                End If
            End If
        End With

        K_Date = Nothing
        k = Nothing
        K_Slct = Nothing
        K_No = Nothing
        k_rs = Nothing
        k_rs1 = Nothing
        k_rs2 = Nothing
        K_Code = Nothing
        K_Sno = Nothing
        K_DB = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the Clear header for the sno in Text1 and logs it. It then sets cleardate back to
    ''' null on each source entry named by the header's detail lines and deletes those lines. If no
    ''' header has that sno, nothing is changed.
    ''' </summary>
    Sub K_Delete_Clear()
        On Error Resume Next
        Dim K_Slct As String = String.Empty
        Dim K_No As String = String.Empty
        Dim K_Sno As Integer
        Dim K_DB As Database = Db
        Dim k_rs As Recordset = K_DB.OpenRecordset("Clear", RecordsetTypeEnum.dbOpenTable)
        Dim k_rs1 As Recordset = K_DB.OpenRecordset("Cleardetail", RecordsetTypeEnum.dbOpenTable)
        Dim k_rs2 As Recordset
        k_rs.Index = "sno" : k_rs1.Index = "sno"
        With kfrmclear
            K_Sno = Val(.Text1.Text)
            k_rs.Seek("=", K_Sno)
            If k_rs.NoMatch = False Then
                k_rs.Delete() : PmsUtl.WriteUserlog_Thread("Voucher Clear Date" & " Delete", K_Sno.ToString, "ACCOUNTS", "", "", "", "", "", Nothing, 3, 0)
                ' The lines are still found after the header is gone, because they live in their
                ' own table keyed by sno.
                k_rs1.Seek("=", K_Sno)
                If k_rs1.NoMatch = False Then
                    ' The walk stops when the sno changes or the end of the table is reached.
                    Do While k_rs1.Fields("sno").Value = K_Sno
                        K_No = "'" & Replace(k_rs1.Fields("no").Value & "", "'", "''") & "'"
                        If k_rs1.Fields("selection").Value.ToString.ToUpper = "MONEY RECEIPT" Then
                            K_Slct = "update [money] set cleardate=null where mno=" & K_No
                        ElseIf k_rs1.Fields("selection").Value.ToString.ToUpper = "VOUCHER" Then
                            K_Slct = "update voucher set cleardate=null where mno=" & K_No
                        ElseIf k_rs1.Fields("selection").Value.ToString.ToUpper = "JOURNAL" Then
                            K_Slct = "update journal set cleardate=null where mno=" & K_No
                        End If
                        ' K_Slct is emptied after each run.
                        K_DB.Execute(K_Slct) : K_Slct = ""
                        k_rs1.MoveNext()
                        If k_rs1.EOF = True Then Exit Do
                    Loop
                End If
                K_DB.Execute("delete from Cleardetail where sno=" & K_Sno)
            End If
        End With
        K_Slct = Nothing
        K_No = Nothing
        K_Sno = Nothing
        K_DB = Nothing
        k_rs = Nothing
        k_rs1 = Nothing
        k_rs2 = Nothing
    End Sub
    ''' <summary>
    ''' Loads saved record kno into frm. It fills the header boxes and the party, ticks the types
    ''' found, and builds one grid row per detail line, each re-read from its source table. A record
    ''' that is found switches the form to Modify mode with the party locked; a missing one leaves
    ''' it in Accept mode.
    ''' </summary>
    Sub K_Read_Clear(ByVal frm As kfrmclear, ByVal kno As Object)
        On Error Resume Next
        Dim K_Slct As String = String.Empty, K_No As String = String.Empty, k_selc As String = String.Empty
        Dim k_vh As String = String.Empty
        Dim k As Integer, K_Code As Integer, j, i As Integer
        Dim K_Db As Database = Db
        Dim K_Rs, K_Rs1, K_Rs2, K_Rs3, K_Rs4 As Recordset
        Dim Sql_r1 As String = String.Empty
        K_Rs = K_Db.OpenRecordset("Clear", RecordsetTypeEnum.dbOpenTable)
        K_Rs2 = K_Db.OpenRecordset("Party", RecordsetTypeEnum.dbOpenTable)
        K_Rs.Index = "sno"
        K_Rs2.Index = "party1"
        kno = Val(kno) : Dim K_vc As String = String.Empty
        With frm
            ' The grid is cut back to the header and one blank row, and every type is unticked,
            ' before the record is written.
            .MSHFlexGrid1.Rows = 2
            For k = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.TextMatrix(1, k) = ""
            Next
            For j = 0 To .Combo1.Items.Count - 1
                .Combo1.SetItemChecked(j, False)
            Next
            Dim K_Rej As Integer
            K_Rej = .K_RejNo
            ' Loading an existing record abandons a new entry in progress, so the Clear row
            ' reserved for it is deleted here.
            K_Rs.Seek("=", .K_RejNo)
            If K_Rs.NoMatch = False Then
                K_Rs.Delete()
                .K_RejNo = 0
            End If
            K_Rs.Seek("=", Val(kno))
            ' Tag holds the loaded sno, or stays empty when kno is not found.
            .Text1.Tag = ""
            If K_Rs.NoMatch = False Then
                .Text1.Text = K_Rs.Fields("sno").Value : .Text1.Tag = K_Rs.Fields("sno").Value
                If IsDBNull(K_Rs.Fields("sdate").Value) = False Then
                    .MaskEdBox1.Text = (K_Rs.Fields("sdate").Value)
                Else
                    .MaskEdBox1.Text = ""
                End If
                If IsDBNull(K_Rs.Fields("fromdate").Value) = False Then
                    .MaskEdBox2.Text = (K_Rs.Fields("fromdate").Value)
                Else
                    .MaskEdBox2.Text = ""
                End If
                If IsDBNull(K_Rs.Fields("todate").Value) = False Then
                    .MaskEdBox3.Text = (K_Rs.Fields("todate").Value)
                Else
                    .MaskEdBox3.Text = ""
                End If
                ' The party is found by pcode on index party1, and the Combo2 text is rebuilt as
                ' name, five spaces and code, the layout K_AddCombo_Clear uses. K_Code keeps the
                ' code for the counterpart query below.
                K_Rs2.Seek("=", K_Rs.Fields("pcode").Value.ToString)
                K_Code = Val(K_Rs.Fields("pcode").Value.ToString)
                If K_Rs2.NoMatch = False Then .Combo2.Text = K_Rs2.Fields("pname").Value & "     " & K_Rs2.Fields("pcode").Value.ToString
                k_vh = "select Cleardetail.* from Cleardetail where sno= " & kno
                K_Rs3 = K_Db.OpenRecordset(k_vh)
                If K_Rs3.RecordCount > 0 Then
                    While K_Rs3.EOF = False
                        ' Writes into the current last row and then adds a fresh row after it. For
                        ' two lines Rows goes 2, 3, 4, and the final trim leaves 3.
                        i = .MSHFlexGrid1.Rows - 1
                        ' The type is upper-cased both for matching and for column 0, so loaded
                        ' rows show MONEY RECEIPT rather than the list text.
                        K_No = "'" & Replace(K_Rs3.Fields("no").Value & "", "'", "''") & "'" : k_selc = K_Rs3.Fields("selection").Value.ToString.ToUpper
                        If k_selc = "MONEY RECEIPT" Then
                            K_Slct = "select * from [money] where mno=" & K_No
                            ' Each type found also ticks its item in Combo1 and names the detail
                            ' table used for the amount and party.
                            .Combo1.SetItemChecked(0, True) : K_vc = "moneydetail"
                        ElseIf k_selc = "VOUCHER" Then
                            K_Slct = "select * from [voucher] where mno=" & K_No
                            .Combo1.SetItemChecked(1, True) : K_vc = "voucherdetail"

                        ElseIf k_selc = "JOURNAL" Then
                            K_Slct = "select * from [journal] where mno=" & K_No
                            .Combo1.SetItemChecked(2, True) : K_vc = "journaldetail"
                        End If
                        ' The source row is fetched by its quoted number. Its mno, dates, mopno
                        ' and bank fill the row, and cleardate shows the date saved earlier.
                        K_Rs1 = K_Db.OpenRecordset(K_Slct)
                        .MSHFlexGrid1.TextMatrix(i, 0) = k_selc
                        If IsDBNull(K_Rs1.Fields("mno").Value) = True Then
                            .MSHFlexGrid1.TextMatrix(i, 1) = ""
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 1) = K_Rs1.Fields("mno").Value
                        End If
                        If IsDBNull(K_Rs1.Fields("mdate").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 2) = K_Rs1.Fields("mdate").Value
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 2) = ""
                        End If
                        .MSHFlexGrid1.TextMatrix(i, 3) = K_Rs1.Fields("mopno").Value
                        If IsDBNull(K_Rs1.Fields("cleardate").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 4) = Format(K_Rs1.Fields("cleardate").Value, "dd/MM/yyyy")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 4) = ""
                        End If

                        ' Counterpart lookup for all three types: the first detail line of a party
                        ' other than the record's own gives the amount and name. This differs from
                        ' the search routines, which use Cr or Dr lines for receipts and vouchers.
                        Sql_r1 = "select cramount as [crtot], dramount as [drtot], party.pname from " & K_vc & " left join party on " & K_vc & ".pcode=party.pcode where mno='" & K_Rs1.Fields("mno").Value.ToString & "' and " & K_vc & ".pcode <>" & K_Code

                        K_Rs2 = K_Db.OpenRecordset(Sql_r1)
                        If K_Rs2.RecordCount >= 0 Then
                            If K_Rs2.Fields("crtot").Value > 0 Then
                                .MSHFlexGrid1.TextMatrix(i, 6) = Format(K_Rs2.Fields("crtot").Value, "#######0.00")
                            Else
                                .MSHFlexGrid1.TextMatrix(i, 6) = Format(K_Rs2.Fields("drtot").Value, "#######0.00")
                            End If
                        End If
                        If IsDBNull(K_Rs2.Fields("pname").Value) = True Then
                            .MSHFlexGrid1.TextMatrix(i, 7) = ""
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 7) = K_Rs2.Fields("pname").Value
                        End If
                        If IsDBNull(K_Rs1.Fields("mopdate").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 5) = K_Rs1.Fields("mopdate").Value
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 5) = ""
                        End If
                        If IsDBNull(K_Rs1.Fields("mopbank").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 8) = K_Rs1.Fields("mopbank").Value
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 8) = ""
                        End If
                        K_Rs3.MoveNext()
                        .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                    End While
                    ' Removes the spare row added after the last detail line.
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For k = 1 To .MSHFlexGrid1.Rows - 1
                        ' Column 4 of each data row is painted yellow to mark the cell the user
                        ' edits.
                        .MSHFlexGrid1.Col = 4 : .MSHFlexGrid1.Row = k : .MSHFlexGrid1.CellBackColor = Color.Yellow
                    Next
                    .MSHFlexGrid1.Row = 1
                End If
                ' The party is locked in Modify mode and both buttons switch to their Modify
                ' captions. K_Increament_Clear checks the &Accept caption to decide whether to
                ' reserve.
                .Combo2.Enabled = False
                .Command1.Text = "&Modify" : .BtnAcceptPrint.Text = "Modify &Print"
            Else
                .Command1.Text = "&Accept" : .BtnAcceptPrint.Text = "Accept &Print"
                .Combo2.Enabled = True
            End If
        End With
        K_Slct = Nothing
        K_No = Nothing
        k_selc = Nothing
        Sql_r1 = Nothing
        k = Nothing
        K_Code = Nothing
        j = Nothing
        i = Nothing
        K_Db = Nothing
        K_Rs = Nothing
        K_Rs1 = Nothing
        K_Rs2 = Nothing
        K_Rs3 = Nothing
        K_Rs4 = Nothing
    End Sub
    ''' <summary>
    ''' Returns True when the date in MaskEdBox4 is earlier than the DD/CH date in column 5 of the
    ''' grid's current row. DateDiff counts days from the column 5 date to MaskEdBox4, so a DD/CH
    ''' date on the 10th and a box date on the 8th give -2 and True. If either text fails to
    ''' convert, the error is skipped, K_Diff stays 0 and the result is the default False.
    ''' </summary>
    Function K_ClearDateLess_ThanC_CH_Date() As Boolean
        On Error Resume Next
        Dim K_Diff As Integer
        With kfrmclear
            K_Diff = DateDiff(DateInterval.Day, CDate(.MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Row, 5)), CDate(.MaskEdBox4.Text))
            If K_Diff < 0 Then K_ClearDateLess_ThanC_CH_Date = True
        End With
        K_Diff = Nothing
    End Function
    ''' <summary>
    ''' Adds matching entries for the party in K_Party after any rows already in the grid. It covers
    ''' each type whose flag in K_Sel is 1, index 0 for money, 1 for voucher and 2 for journal, and
    ''' ticks those types in Combo1. The filters match K_ReadChequeDetail, but party and types come
    ''' from arguments instead of the form's lists.
    ''' </summary>
    Sub K_ReadChequeDetailApp(ByRef K_Party As String, ByRef d1 As Object, ByRef d2 As Object, ByRef K_Sel As Object)
        On Error Resume Next
        Dim K_RowCount, K_TSno As Integer, Sql_r As String = String.Empty
        Dim K_Fdate, K_Tdate As Date, K_Db As Database = Db, K_Rs, K_Rs_1 As Recordset, K_RS_party As Recordset
        Dim Sql_rV As String = String.Empty, Sql_r2 As String = String.Empty, K_RecordsetNew1 As Recordset, K_RecordsetNew2 As Recordset, K_RecordsetNew3 As Recordset
        K_RS_party = K_Db.OpenRecordset("party", RecordsetTypeEnum.dbOpenTable)
        ' The dates are held as Date here, so Mid works on their text form in the current culture,
        ' and the slicing below expects day/month/year order.
        K_Fdate = kfrmclear.MaskEdBox2.Text : K_Tdate = kfrmclear.MaskEdBox3.Text
        K_RS_party.Index = "party1"
        Dim K_BnRec_1(2) As Boolean, readData As Boolean, j, k As Integer, Sql_r1 As String = String.Empty
        With kfrmclear
            ' A blank trailing row is removed first. K_RowCount 1 then makes each record fill a
            ' newly added last row right after the existing data.
            If .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 0) = "" Then
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            End If
            ' The party code comes from K_Party through Cutting1 and Val and goes unquoted into
            ' the subqueries.
            K_TSno = Val(Cutting1(K_Party)) : K_RowCount = 1
            ' Val makes both a numeric 1 and the text "1" select a type. Any other value leaves
            ' that query empty, so its block is skipped.
            If Val(K_Sel(0)) = 1 Then
                Sql_r = "select [money].* from [money] where mop in('H','D') and   [money].mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and [money].mno in(select moneydetail.mno from moneydetail where moneydetail.pcode=" & K_TSno & ") order by mdate,val(mno)"
                .Combo1.SetItemChecked(0, True)
            End If
            If Val(K_Sel(1)) = 1 Then
                Sql_rV = "select voucher.* from voucher where mop in('H','D') and   voucher.mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and voucher.mno in(select voucherdetail.mno from voucherdetail where voucherdetail.pcode=" & K_TSno & ") order by mdate,val(mno)"
                .Combo1.SetItemChecked(1, True)
            End If
            If Val(K_Sel(2)) = 1 Then
                Sql_r2 = "select journal.* from journal where mop in('H','D') and   journal.mdate between #" & Mid(K_Fdate, 4, 2) & "/" & Mid(K_Fdate, 1, 2) & "/" & Mid(K_Fdate, 7, 4) & "# and #" & Mid(K_Tdate, 4, 2) & "/" & Mid(K_Tdate, 1, 2) & "/" & Mid(K_Tdate, 7, 4) & "# and cleardate is null  and journal.mno in(select journaldetail.mno from journaldetail where journaldetail.pcode=" & K_TSno & ") order by mdate,val(mno)"
                .Combo1.SetItemChecked(2, True)
            End If
        End With
        ' As in K_ReadChequeDetail, an empty query sets the skip flag for its block below.
        If Sql_r = "" Then
            K_RecordsetNew1 = Nothing
            K_BnRec_1(0) = True
        Else
            K_RecordsetNew1 = K_Db.OpenRecordset(Sql_r)
            K_BnRec_1(0) = False
        End If
        If Sql_rV = "" Then
            K_RecordsetNew2 = Nothing
            K_BnRec_1(1) = True
        Else
            K_RecordsetNew2 = K_Db.OpenRecordset(Sql_rV)
            K_BnRec_1(1) = False
        End If
        If Sql_r2 = "" Then
            K_RecordsetNew3 = Nothing
            K_BnRec_1(2) = True
        Else
            K_RecordsetNew3 = K_Db.OpenRecordset(Sql_r2)
            K_BnRec_1(2) = False
        End If
        With kfrmclear

            If K_BnRec_1(0) = True Then GoTo PUT2
            If K_RecordsetNew1.RecordCount > 0 Then
                K_RecordsetNew1.MoveFirst()
                readData = True

                Do While K_RecordsetNew1.EOF = False
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1 : k = .MSHFlexGrid1.Rows - K_RowCount
                    Dim K_ComboText As String = String.Empty
                    K_ComboText = .Combo1.Items(0)
                    .MSHFlexGrid1.TextMatrix(k, 0) = K_ComboText
                    If IsDBNull(K_RecordsetNew1.Fields("mno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 1) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 1) = K_RecordsetNew1.Fields("mno").Value
                    End If
                    If IsDBNull(K_RecordsetNew1.Fields("mdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 2) = K_RecordsetNew1.Fields("mdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 2) = ""
                    End If
                    .MSHFlexGrid1.TextMatrix(k, 3) = K_RecordsetNew1.Fields("mopno").Value

                    ' Amount and party name come from the Cr detail line, as in
                    ' K_ReadChequeDetail. Here the lookup recordset is closed after each row.
                    Sql_r1 = "select cramount as [crtot], dramount as [drtot], party.pname from moneydetail left join party on moneydetail.pcode=party.pcode where mno='" & K_RecordsetNew1.Fields("mno").Value & "' and moneydetail.acctype='Cr'"
                    K_Rs_1 = K_Db.OpenRecordset(Sql_r1)
                    If K_Rs_1.RecordCount >= 0 Then
                        If K_Rs_1.Fields("crtot").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("crtot").Value, "#######0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("drtot").Value, "#######0.00")
                        End If
                    End If

                    If IsDBNull(K_Rs_1.Fields("pname").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 7) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 7) = K_Rs_1.Fields("pname").Value
                    End If
                    K_Rs_1.Close()
                    If IsDBNull(K_RecordsetNew1.Fields("mopbank").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 8) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 8) = K_RecordsetNew1.Fields("mopbank").Value
                    End If

                    If IsDBNull(K_RecordsetNew1.Fields("mopdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 5) = K_RecordsetNew1.Fields("mopdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 5) = ""
                    End If
                    K_RecordsetNew1.MoveNext()
                Loop
            End If
PUT2:

            If K_BnRec_1(1) = True Then GoTo PUT3
            If K_RecordsetNew2.RecordCount > 0 Then
                K_RecordsetNew2.MoveFirst()
                readData = True

                Do While K_RecordsetNew2.EOF = False
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1 : k = .MSHFlexGrid1.Rows - K_RowCount
                    Dim K_ComboText As String = String.Empty
                    K_ComboText = .Combo1.Items(1)
                    .MSHFlexGrid1.TextMatrix(k, 0) = K_ComboText

                    If IsDBNull(K_RecordsetNew2.Fields("mno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 1) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 1) = K_RecordsetNew2.Fields("mno").Value
                    End If
                    If IsDBNull(K_RecordsetNew2.Fields("mdate").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 2) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 2) = K_RecordsetNew2.Fields("mdate").Value
                    End If

                    If IsDBNull(K_RecordsetNew2.Fields("mopno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 3) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 3) = K_RecordsetNew2.Fields("mopno").Value
                    End If

                    If IsDBNull(K_RecordsetNew2.Fields("cleardate").Value) = False Then
                        ' Cleardate is copied as stored here, not reformatted to dd/MM/yyyy.
                        .MSHFlexGrid1.TextMatrix(k, 4) = K_RecordsetNew2.Fields("cleardate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 4) = ""
                    End If
                    Sql_r1 = "select cramount as[crtot], dramount as[drtot], party.pname from voucherdetail  left join party on voucherdetail.pcode=party.pcode where mno='" & K_RecordsetNew2.Fields("mno").Value & "'  and voucherdetail.acctype='Dr'"
                    K_Rs_1 = K_Db.OpenRecordset(Sql_r1)
                    If K_Rs_1.RecordCount >= 0 Then
                        If K_Rs_1.Fields("crtot").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("crtot").Value, "#######0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("drtot").Value, "#######0.00")
                        End If
                    End If

                    If IsDBNull(K_Rs_1.Fields("pname").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 7) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 7) = K_Rs_1.Fields("pname").Value
                    End If
                    K_Rs_1.Close()
                    If IsDBNull(K_RecordsetNew2.Fields("mopbank").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 8) = K_RecordsetNew2.Fields("mopbank").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 8) = ""
                    End If
                    If IsDBNull(K_RecordsetNew2.Fields("mopdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 5) = K_RecordsetNew2.Fields("mopdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 5) = ""
                    End If

                    K_RecordsetNew2.MoveNext()
                Loop

            End If
PUT3:

            If K_BnRec_1(2) = True Then GoTo PUT4
            If K_RecordsetNew3.RecordCount > 0 Then
                K_RecordsetNew3.MoveFirst()
                readData = True

                Do While K_RecordsetNew3.EOF = False
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1 : k = .MSHFlexGrid1.Rows - K_RowCount
                    Dim K_ComboText As String = String.Empty
                    K_ComboText = .Combo1.Items(2)
                    .MSHFlexGrid1.TextMatrix(k, 0) = K_ComboText
                    If IsDBNull(K_RecordsetNew3.Fields("mno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 1) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 1) = K_RecordsetNew3.Fields("mno").Value
                    End If
                    If IsDBNull(K_RecordsetNew3.Fields("mdate").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 2) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 2) = K_RecordsetNew3.Fields("mdate").Value
                    End If
                    If IsDBNull(K_RecordsetNew3.Fields("mopno").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 3) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 3) = K_RecordsetNew3.Fields("mopno").Value
                    End If
                    If IsDBNull(K_RecordsetNew3.Fields("cleardate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 4) = K_RecordsetNew3.Fields("cleardate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 4) = ""
                    End If
                    ' Journal counterpart: the first detail line of any party other than K_TSno.
                    Sql_r1 = "select cramount as [crtot], dramount as [drtot], party.pname from journaldetail left join party on journaldetail.pcode=party.pcode where journaldetail.mno='" & K_RecordsetNew3.Fields("mno").Value & "' and journaldetail.pcode<>" & K_TSno
                    K_Rs_1 = K_Db.OpenRecordset(Sql_r1)
                    If K_Rs_1.RecordCount >= 0 Then
                        If K_Rs_1.Fields("crtot").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("crtot").Value, "#######0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(k, 6) = Format(K_Rs_1.Fields("drtot").Value, "#######0.00")
                        End If
                    End If
                    If IsDBNull(K_Rs_1.Fields("pname").Value) = True Then
                        .MSHFlexGrid1.TextMatrix(k, 7) = ""
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 7) = K_Rs_1.Fields("pname").Value
                    End If
                    K_Rs_1.Close()
                    If IsDBNull(K_RecordsetNew3.Fields("mopbank").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 8) = K_RecordsetNew3.Fields("mopbank").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 8) = ""
                    End If
                    If IsDBNull(K_RecordsetNew3.Fields("mopdate").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(k, 5) = K_RecordsetNew3.Fields("mopdate").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(k, 5) = ""
                    End If

                    K_RecordsetNew3.MoveNext()

                Loop
            End If
PUT4:

            ' Final tidy as in K_ReadChequeDetail, but here column 4 of each data row is also
            ' painted yellow.
            If readData = True Then
                If .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 0) = "" Then
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                End If

                For j = 1 To .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.Col = 4 : .MSHFlexGrid1.Row = j : .MSHFlexGrid1.CellBackColor = Color.Yellow
                Next
                .MSHFlexGrid1.Row = 1
            End If
        End With
        j = Nothing
        Sql_r1 = Nothing
        k = Nothing
        K_Tdate = Nothing
        K_Fdate = Nothing
        K_Db = Nothing
        K_Rs = Nothing
        K_Rs_1 = Nothing
        K_RS_party = Nothing
        Sql_r = Nothing
        Sql_rV = Nothing
        Sql_r2 = Nothing
        K_RecordsetNew1 = Nothing
        K_RecordsetNew2 = Nothing
        K_RecordsetNew3 = Nothing
        K_BnRec_1(2) = Nothing
        readData = False
        K_TSno = Nothing
        K_RowCount = Nothing
    End Sub
    ''' <summary>
    ''' Places the text box P_Nbox over the grid's current cell as an in-place editor. It copies the
    ''' cell text into the box, sizes and places the box from the cell's twip measures converted to
    ''' pixels, makes the grid its parent, then shows, focuses and selects it. It does nothing when
    ''' the grid has only the header row or the current column is 13.
    ''' </summary>
    Private Function clearDateInput(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As Object)
        On Error Resume Next
        Dim Tgt_Col As Integer, Tgt_Row As Integer, i As Integer, j As Integer
        ' Rows above 1 means at least one data row exists below the header.
        If P_Tgt.Rows > 1 And P_Tgt.Col <> 13 Then
            P_Nbox.MaxLength = 0
            Tgt_Col = P_Tgt.Col : Tgt_Row = P_Tgt.Row : i = Tgt_Row : j = Tgt_Col
            P_Tgt.Row = i
            P_Tgt.Col = j
            ' The editor starts with the cell's current text, so Escape in K_Text1_LostFocusClear
            ' leaves the cell unchanged.
            P_Nbox.Text = P_Tgt.TextMatrix(i, j)
            P_Nbox.Width = TwipsToPixelsX(P_Tgt.CellWidth)
            P_Nbox.Top = TwipsToPixelsY(P_Tgt.CellTop - 50)
            P_Nbox.Left = TwipsToPixelsX(P_Tgt.CellLeft - 50)
            P_Nbox.Height = TwipsToPixelsY(P_Tgt.CellHeight)
            ' With the grid as parent, the cell position measured inside the grid can be used
            ' directly as the box position.
            P_Nbox.PARENT = P_Tgt
            P_Nbox.Visible = True
            P_Nbox.Visible = True

            P_Nbox.Focus()
            ' All text is selected so the first keystroke replaces the old value.
            P_Nbox.SELECT()

        End If
        Tgt_Col = Nothing
        Tgt_Row = Nothing
        i = Nothing
        j = Nothing
    End Function
End Module
