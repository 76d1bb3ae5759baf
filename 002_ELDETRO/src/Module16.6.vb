' Supports the credit note form passed in as frmCrd. CreditListAddup removes the selected entry
' from the form's parallel lists and detail grid and backs its values out of the running totals.
' CreditLoad sets the caption and, on first display, sizes and shows the form, then always hands
' off to CreditLoad_Pms. CreditLoad_Pms clears the form and reads the parameter, message,
' BillSeries and company tables through the shared DAO Db to set visibility, default remarks and
' the next note number. CreditSaleOutAdj fills Combo6 with open documents for the party in Text42.
' All of these routines use On Error Resume Next, so a failing step is skipped and the next one
' still runs.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports System.Math

Partial Module Module16
    ''' <summary>
    ''' Removes one entry using List5's selected index X. Every parallel list is moved to the same
    ''' index, so each list's Text then holds that entry's value for the total adjustments. The row
    ''' is copied into DGrid, and DGrid1 is then compacted.
    ''' </summary>
    Sub CreditListAddup(ByVal frmCrd As Form12)
        On Error Resume Next
        Dim i, j, X As Integer
        X = frmCrd.List5.SelectedIndex
        ' An empty List5 text ends the routine before any index, total or grid is touched. Nothing
        ' is removed and no total changes.
        If frmCrd.List5.Text.Trim.Length <= 0 Then Exit Sub
        ' The lists act as columns of one record, so they must all point at X. Otherwise List6,
        ' List3 and List13 would hand back values from a different entry.
        frmCrd.List1.SelectedIndex = X
        frmCrd.List2.SelectedIndex = X
        frmCrd.List17.SelectedIndex = X
        frmCrd.List4.SelectedIndex = X
        frmCrd.List18.SelectedIndex = X
        frmCrd.List5.SelectedIndex = X
        frmCrd.List6.SelectedIndex = X
        frmCrd.List3.SelectedIndex = X
        frmCrd.List7.SelectedIndex = X
        frmCrd.List8.SelectedIndex = X
        frmCrd.List9.SelectedIndex = X
        frmCrd.List10.SelectedIndex = X
        frmCrd.List11.SelectedIndex = X
        frmCrd.List13.SelectedIndex = X
        frmCrd.List14.SelectedIndex = X
        frmCrd.List12.SelectedIndex = X
        frmCrd.List21.SelectedIndex = X
        frmCrd.List22.SelectedIndex = X
        frmCrd.List23.SelectedIndex = X
        frmCrd.List15.SelectedIndex = X
        frmCrd.List16.SelectedIndex = X
        ' Text7 is decremented as a count. Text5, Text18 and Text17 lose the removed entry's
        ' List6, List3 and List13 values, and Text16 is rebuilt as Text5 + Text18 − Text17. For
        ' example, 500, 90 and 40 give 550. Val returns 0 for non-numeric text.
        frmCrd.Text7.Text = Val(frmCrd.Text7.Text) - 1
        frmCrd.Text5.Text = Val(frmCrd.Text5.Text) - Val(frmCrd.List6.Text)
        frmCrd.Text18.Text = Val(frmCrd.Text18.Text) - Val(frmCrd.List3.Text)
        frmCrd.Text17.Text = Val(frmCrd.Text17.Text) - Val(frmCrd.List13.Text)
        frmCrd.Text16.Text = Val(frmCrd.Text5.Text) + Val(frmCrd.Text18.Text) - Val(frmCrd.Text17.Text)
        ' Row X is copied into row 2 of DGrid first, because the shift below overwrites it.
        For j = 0 To frmCrd.DGrid1.Cols - 1
            frmCrd.DGrid.TextMatrix(2, j) = frmCrd.DGrid1.TextMatrix(X, j)
        Next

        ' Each row from X down takes the contents of the row below it. With 5 rows and X = 2, rows
        ' 2 and 3 take rows 3 and 4. On the last pass, row 5 does not exist, so reading it raises
        ' an error that On Error Resume Next passes over. The decrement after the loop then drops
        ' the trailing row.
        If frmCrd.DGrid1.Rows > 1 Then
            For i = X To frmCrd.DGrid1.Rows - 1
                For j = 0 To frmCrd.DGrid1.Cols - 1
                    frmCrd.DGrid1.TextMatrix(i, j) = frmCrd.DGrid1.TextMatrix(i + 1, j)
                Next
            Next
        End If
        frmCrd.DGrid1.Rows = frmCrd.DGrid1.Rows - 1
        ' Focus goes to Text21 so entry can continue after the removal.
        frmCrd.Text21.Focus()
        i = 0
        j = 0
        X = 0
    End Sub
    ''' <summary>
    ''' Prepares the form and then always calls CreditLoad_Pms. A blank entType means a new entry
    ''' and "Modify" means an edit. Any other value leaves the caption as it is and skips the
    ''' new-entry setup.
    ''' </summary>
    Sub CreditLoad(ByVal frmCrd As Form12, Optional ByVal entType As String = "")
        On Error Resume Next
        ' Any CreditLoadErr.txt left in the startup folder is deleted at the start of each load.
        If System.IO.File.Exists(Application.StartupPath & "\CreditLoadErr.txt") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\CreditLoadErr.txt")
        End If
        If entType.Trim = "" Then
            frmCrd.Text = "Credit Note Entry"
        Else
            If entType.Trim = "Modify" Then
                frmCrd.Text = "Credit Note Edit"
            End If
        End If

        If entType.Trim = "" Then
            frmCrd.Text1.Text = Format(Today, "dd/MM/yyyy")
            frmCrd.Command2.Text = "&Accept"
            frmCrd.Command4.Visible = True
            frmCrd.Command4.Text = "Accept && &Print"
            frmCrd.Text6.Visible = True
            ' Resizing only runs the first time the form is shown. It takes the MDI parent's size,
            ' or MDIForm1's when there is no parent, unless PMSFullScreen is set. The position is
            ' always copied from that parent.
            If Not frmCrd.Visible Then
                Call asResizeForm(frmCrd, False, 0, 0)
                Call RK_ResizeCreditDetailGrid(frmCrd)
                Dim frm As Form = frmCrd.MdiParent
                If frm Is Nothing Then
                    frm = MDIForm1
                End If
                If PMSFullScreen = False Then
                    frmCrd.Width = frm.Width
                    frmCrd.Height = frm.Height
                End If
                frmCrd.Top = frm.Top
                frmCrd.Left = frm.Left
                frmCrd.Text6.Focus()
                frmCrd.Show()
                ' DoEvents lets the newly shown form paint before the slower table reads in
                ' CreditLoad_Pms begin.
                System.Windows.Forms.Application.DoEvents()
            Else
                frmCrd.Text6.Focus()
            End If
        End If
        CreditLoad_Pms(frmCrd, entType)
    End Sub
    ''' <summary>
    ''' Loads the settings for the form. It reads the first parameter record for salesperson and
    ''' godown display. For new entries it also loads default remarks and assigns the next note
    ''' number, either from a CDT bill series or from the company's prodid scheme. It then sets the
    ''' extra-info button and the GST label.
    ''' </summary>
    Sub CreditLoad_Pms(ByVal frmCrd As Form12, Optional ByVal entType As String = "")
        On Error Resume Next
        Dim today1 As Date
        Dim w, numb As Integer
        Dim sql5, sql1, sql, sql2, sql3, sql4 As String
        sql5 = String.Empty
        sql1 = String.Empty
        Dim r, num, count As Integer
        Dim fld1, str1, table1, ser1, st, venName1, sqll As String
        fld1 = String.Empty
        str1 = String.Empty
        table1 = String.Empty
        ser1 = String.Empty
        st = String.Empty
        venName1 = String.Empty
        sqll = String.Empty
        sql = String.Empty
        sql2 = String.Empty
        sql3 = String.Empty
        sql4 = String.Empty
        Dim rs, rs1, rss, ds, sss, rfdf As Access.Dao.Recordset
        If entType.Trim = "" Then
        End If

        If entType.Trim = "" Then
            frmCrd.Text = "Credit Note Entry"
        Else
            If entType.Trim = "Modify" Then
                frmCrd.Text = "Credit Note Edit"
            End If
        End If

        ' The form is cleared first. pmsessgballCredit.Main then receives the connection strings
        ' and login details before its numbering call is used further down.
        Call CreditClear(frmCrd)
        pmsessgballCredit.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        '''''''''''''
        sql1 = "select * from parameter"
        rs = Db.OpenRecordset(sql1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        '''''''Check whether the sales person is shown, bill wise or product wise. Global parameter is "SalesPersonShow"
        frmCrd.pnlCreditHead.Left = 10

        ' The helper's result is taken first: 1 shows the bill-wise salesperson field and 2 shows
        ' the product-wise one. The salespersonshow field below can override this: −1 means
        ' bill-wise, 2 means product-wise and 0 hides both. Any other value keeps the helper's
        ' choice.
        If dmCheckSalesPersonTypeBillOrProductWise() = 1 Then
            frmCrd.Label51.Visible = True ''Bill based salesperson
            frmCrd.txtSalesPerBill.Visible = True
            frmCrd.Label50.Visible = False  ''Product Based salesperson
            frmCrd.txtSalesPer.Visible = False
        ElseIf dmCheckSalesPersonTypeBillOrProductWise() = 2 Then
            frmCrd.Label50.Visible = True  ''Product Based salesperson
            frmCrd.txtSalesPer.Visible = True
            frmCrd.Label51.Visible = False  ''Bill based salesperson
            frmCrd.txtSalesPerBill.Visible = False
        End If

        If rs.Fields("salespersonshow").Value = -1 Then
            frmCrd.Label51.Visible = True ''Bill based salesperson
            frmCrd.txtSalesPerBill.Visible = True
            frmCrd.Command14.Visible = True
            frmCrd.Label50.Visible = False  ''Product Based salesperson
            frmCrd.txtSalesPer.Visible = False
            frmCrd.Command13.Visible = False
        ElseIf rs.Fields("salespersonshow").Value = 2 Then
            frmCrd.Label50.Visible = True  ''Product Based salesperson
            frmCrd.txtSalesPer.Visible = True
            frmCrd.Command13.Visible = True
            frmCrd.Label51.Visible = False  ''Bill based salesperson
            frmCrd.txtSalesPerBill.Visible = False
            frmCrd.Command14.Visible = False
        ElseIf rs.Fields("salespersonshow").Value = 0 Then
            frmCrd.Label51.Visible = False
            frmCrd.txtSalesPerBill.Visible = False
            frmCrd.Command14.Visible = False
            frmCrd.Label50.Visible = False
            frmCrd.txtSalesPer.Visible = False
            frmCrd.Command13.Visible = False
            frmCrd.Label50.Visible = False  ''Product Based salesperson
            frmCrd.txtSalesPer.Visible = False
            frmCrd.Command13.Visible = False
            frmCrd.Label51.Visible = False  ''Bill based salesperson
            frmCrd.txtSalesPerBill.Visible = False
            frmCrd.Command14.Visible = False
        End If

        frmCrd.Label19.Text = batchName()
        ' The return value of HideExpiry is kept only until it is released at the end of the
        ' routine.
        Dim retCol As Object = HideExpiry(frmCrd.Label18, frmCrd.Text12, frmCrd.List10)
        frmCrd.Label29.Text = BatchToPrintName()
        ' The godown flag shows or hides Text52, Command10 and Label44 together. The same check
        ' runs again after the new-entry block, so it also applies on edits.
        If rs.Fields("godown").Value = False Then
            frmCrd.Text52.Visible = False
            frmCrd.Command10.Visible = False
            frmCrd.Label44.Visible = False
        ElseIf rs.Fields("godown").Value = True Then ''If godown = true than textbox and godown button both visible and vice versa.
            frmCrd.Text52.Visible = True
            frmCrd.Command10.Visible = True
            frmCrd.Label44.Visible = True
        End If
        If rs IsNot Nothing Then rs.Close()
        If entType.Trim = "" Then
            frmCrd.Text1.Text = Format(Today, "dd/MM/yyyy")
            frmCrd.Command2.Text = "&Accept"
            frmCrd.Command4.Visible = True
            frmCrd.Command4.Text = "Accept && &Print"
            frmCrd.Text6.Visible = True

            'Add msg for frmcreditdetail
            sqll = "select * from message"
            ' Text19 gets the first message record's creditremarks, trimmed. If the column is
            ' missing or the value is null, Text19 is blanked instead.
            rss = Db.OpenRecordset(sqll, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If rss IsNot Nothing Then
                If Not (rss.BOF Or rss.EOF) Then rss.MoveFirst()
                If Not (rss.BOF Or rss.EOF) Then
                    If FieldExists(rss, "creditremarks") = True Then
                        Dim RetVal As Object
                        RetVal = rss.Fields("creditremarks").Value
                        If RetVal Is Nothing OrElse TypeOf RetVal Is System.DBNull Then
                            frmCrd.Text19.Text = ""
                        Else
                            frmCrd.Text19.Text = rss.Fields("creditremarks").Value.ToString.Trim()
                        End If
                    Else
                        frmCrd.Text19.Text = ""
                    End If
                    If rss IsNot Nothing Then rss.Close()
                End If
            End If

            sql4 = "select * from  BillSeries where BillType='CDT'"
            ds = Db.OpenRecordset(sql4, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' When any CDT bill series exists, the series box Text55 is shown and the header panel
            ' moves from 10 to 102. If no series name has been typed yet, focus goes to Text55 and
            ' the routine exits. In that case numbering, the company scheme, godown, extra-info
            ' and GST setup all wait for a later call.
            If ds.RecordCount > 0 Then
                ds.MoveFirst()
                frmCrd.Text55.Visible = True
                frmCrd.pnlCreditHead.Left = 102
                frmCrd.Command12.Visible = True
                venName1 = frmCrd.Text55.Text
                If venName1.Trim.Length = 0 Then
                    frmCrd.Text55.Focus()
                    Exit Sub
                Else
                    frmCrd.Text41.Focus()
                End If
                ' Single quotes in the series name are doubled so the name stays inside the SQL
                ' string literal.
                st = "select * from BillSeries where SeriesName='" & Replace(venName1, "'", "''") & "' "
                sss = Db.OpenRecordset(st, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                count = sss.RecordCount
                If count > 0 Then
                    num = sss.Fields("SeriesSize").Value + 1
                Else
                    num = 1
                End If

                If sss IsNot Nothing Then sss.Close()
                fld1 = "creditno"
                str1 = num
                table1 = "credit"
                ser1 = venName1

                fld1 = "creditno"
                str1 = num
                table1 = "credit"
                ser1 = venName1
                pmsessgballCredit.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                If frmCrd.Text55.Text <> "" Then
                    ' The next number is written into Text6 by JK_NewMultiSeriesNo_All. It
                    ' receives the series name, the date in Text1, Text78, and the credit table
                    ' with its creditno and creditdate fields. The flag is True to select series
                    ' mode. Without series, the call is made with an empty name and False.
                    pmsessgballCredit.JK_NewMultiSeriesNo_All(frmCrd.Text6, frmCrd.Text55.Text, frmCrd.Text1.Text, frmCrd.Text78.Text, "credit", "creditno", "creditdate", True, 0, frmCrd.Handle.ToInt32.ToString(), 0)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Else
                sql2 = "select * from parameter" ''Issue 2650 start
                rs = Db.OpenRecordset(sql2, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rs.Fields("BillSeriesSize").Value) = False Then
                    numb = rs.Fields("BillSeriesSize").Value ''End issue 2650
                Else
                    numb = 1
                End If
                If rs IsNot Nothing Then rs.Close()
                pmsessgballCredit.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                pmsessgballCredit.JK_NewMultiSeriesNo_All(frmCrd.Text6, "", frmCrd.Text1.Text, frmCrd.Text78.Text, "credit", "creditno", "creditdate", False, 0, frmCrd.Handle.ToInt32.ToString(), 0)
                System.Windows.Forms.Application.DoEvents()
            End If
            If ds IsNot Nothing Then ds.Close()

            sql3 = "select * from company"
            rs1 = Db.OpenRecordset(sql3, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' prodid selects how the number is handled. For 1, Text6 is kept and Text33 is hidden.
            ' For 2, Text33 gets the highest numberd in all credit notes plus one. For 3, it is
            ' the same but only among notes with the same date. For 4, Text33 is shown but left
            ' unfilled.
            If rs1.Fields("prodid").Value = 1 Then
                frmCrd.Text33.Visible = False
                frmCrd.Label39.Visible = False
                frmCrd.Text41.Focus()
            ElseIf rs1.Fields("prodid").Value = 2 Then
                frmCrd.Text6.Visible = False
                frmCrd.Text33.Visible = True
                frmCrd.Label39.Visible = True
                frmCrd.Text1.Focus()
                frmCrd.Label11.Visible = False
                sql1 = "select max(numberd) as pw from credit"
                mytemp = Db.OpenRecordset(sql1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' A null maximum counts as 0, so the first note gets "1". A maximum of 17 gives
                ' 18.
                w = IIf(IsDBNull(mytemp.Fields("pw").Value) = True, 0, mytemp.Fields("pw").Value)
                If w > 0 Then
                    frmCrd.Text33.Text = mytemp.Fields("pw").Value + 1
                Else
                    frmCrd.Text33.Text = "1"
                End If

            ElseIf rs1.Fields("prodid").Value = 3 Then
                frmCrd.Text6.Visible = False
                frmCrd.Text33.Visible = True
                frmCrd.Label39.Visible = True
                frmCrd.Text1.Focus()
                frmCrd.Label11.Visible = False
                ' The Access date literal is built in month-day-year order. It relies on today1's
                ' text form being dd/MM/yyyy, with the day at position 1, the month at 4 and the
                ' year at 7, producing #MM-dd-yyyy#.
                today1 = Format(CDate(frmCrd.Text1.Text), "dd/MM/yyyy")
                sql = "select max(numberd) as pw from  credit where (creditdate=#" & Mid(today1, 4, 2) & "-" & Mid(today1, 1, 2) & "-" & Mid(today1, 7, 4) & "#)" ''Date format change 18-5-2007
                mytemp = Db.OpenRecordset(sql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                r = IIf(IsDBNull(mytemp.Fields("pw").Value) = True, 0, mytemp.Fields("pw").Value)
                '''Field name to check "numberd"
                If r > 0 Then
                    frmCrd.Text33.Text = mytemp.Fields("pw").Value + 1
                Else
                    frmCrd.Text33.Text = "1"
                End If
            ElseIf rs1.Fields("prodid").Value = 4 Then
                frmCrd.Text6.Visible = False
                frmCrd.Text33.Visible = True
                frmCrd.Label39.Visible = True
                frmCrd.Text1.Focus()
                frmCrd.Label11.Visible = False
            End If
            If rs1 IsNot Nothing Then rs1.Close()
        End If

        sql5 = "select * from parameter"
        rs = Db.OpenRecordset(sql5, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.Fields("godown").Value = False Then
            frmCrd.Text52.Visible = False
            frmCrd.Command10.Visible = False
            frmCrd.Label44.Visible = False
        ElseIf rs.Fields("godown").Value = True Then ''If godown = true than textbox and godown button both visible and vice versa.
            frmCrd.Text52.Visible = True
            frmCrd.Command10.Visible = True
            frmCrd.Label44.Visible = True
        End If
        If rs IsNot Nothing Then rs.Close()
        ' The extra-info button appears only when a SHOWSALEOTHERINFO row exists and its
        ' FieldValue1 equals 1. A missing row hides the button.
        Dim showAddlInfo() As DataRow = GetParameter2DataTable("FieldName1='SHOWSALEOTHERINFO'", False, 0, False)
        If showAddlInfo.Length > 0 Then
            If showAddlInfo(0)("FieldValue1").ToString = 1 Then
                frmCrd.cmdAddlInfo.Visible = True
            Else
                frmCrd.cmdAddlInfo.Visible = False
            End If
        Else
            frmCrd.cmdAddlInfo.Visible = False
        End If

        sql = "select SizeMaster.* from SizeMaster"
        rfdf = Db.OpenRecordset(sql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' When GST is active, the label is set to show "GSTIN: ".
        If pmsGSTActive Then
            frmCrd.LabelShow(32).Text = "GSTIN: "
        End If

        today1 = Nothing
        w = 0
        numb = 0
        sql5 = Nothing
        sql1 = Nothing
        r = 0
        sql = Nothing
        sql2 = Nothing
        sql3 = Nothing
        sql4 = Nothing
        rs = Nothing
        rs1 = Nothing
        mytemp = Nothing
        rfdf = Nothing
        rss = Nothing
        sqll = Nothing
        ds = Nothing
        sss = Nothing
        st = Nothing
        fld1 = Nothing
        str1 = Nothing
        table1 = Nothing
        ser1 = Nothing
        count = 0
        num = 0
        venName1 = Nothing
        retCol = Nothing
    End Sub
    ''' <summary>
    ''' Lists the open documents for the party code in Text42 so that one can be picked in Combo6.
    ''' The source depends on Combo7. Distribution reads sale where paid &lt; gross, Opening reads
    ''' openingbalance where paid &lt; dramount, and TransferOut reads transferout where paid &lt;
    ''' gross.
    ''' </summary>
    Sub CreditSaleOutAdj(ByVal frmCrd As Form12)
        On Error Resume Next
        Dim rs As Access.Dao.Recordset
        Dim mtable, sql, sql1, sql2, sql3 As String
        Dim pcode As Integer
        Dim insert As String
        insert = frmCrd.Text41.Text
        sql1 = String.Empty
        sql2 = String.Empty
        sql3 = String.Empty
        ' Nothing runs unless Text41 has text.
        If insert = "" Then Exit Sub
        ' Val turns non-numeric text into 0, so the query then matches pcode = 0.
        pcode = Val(frmCrd.Text42.Text)
        sql = frmCrd.Combo7.Text.Trim
        If sql = "Distribution" Then
            mtable = "sale"
            sql1 = "select " & mtable & ".* from " & mtable & " where paid < gross and pcode =" & LTrim(RTrim(Str(pcode)))
            rs = Db.OpenRecordset(sql1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then rs.MoveFirst()
        ElseIf sql = "Opening" Then
            mtable = "openingbalance"
            sql2 = "select " & mtable & ".* from " & mtable & " where paid < dramount and pcode =" & pcode.ToString.Trim
            rs = Db.OpenRecordset(sql2, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then rs.MoveFirst()
        ElseIf sql = "TransferOut" Then
            mtable = "transferout"
            sql3 = "select " & mtable & ".* from " & mtable & " where paid < gross and pcode =" & pcode.ToString.Trim
            rs = Db.OpenRecordset(sql3, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then rs.MoveFirst()
        End If
        ' Frame1 is shown and focus goes to Combo6. Frame1, Frame3 and Frame4 are then disabled
        ' while the document list is in use.
        frmCrd.Frame1.Visible = True
        frmCrd.Combo6.Focus()
        frmCrd.Frame1.Enabled = False
        frmCrd.Frame3.Enabled = False
        frmCrd.Frame4.Enabled = False
        ' Opening records are listed by no1 and the others by invno. A null value still adds an
        ' empty item, so each Combo6 position matches the record in the same position.
        If sql = "Opening" Then
            frmCrd.Combo6.Items.Clear()
            If rs.RecordCount > 0 Then rs.MoveFirst()
            While Not rs.EOF
                If Not IsDBNull(rs.Fields("no1").Value) Then
                    frmCrd.Combo6.Items.Add(rs.Fields("no1").Value.ToString.Trim())
                Else
                    frmCrd.Combo6.Items.Add("")
                End If
                rs.MoveNext()
            End While
        Else
            frmCrd.Combo6.Items.Clear()
            If rs.RecordCount > 0 Then rs.MoveFirst()
            While Not rs.EOF
                If Not IsDBNull(rs.Fields("invno").Value) Then
                    frmCrd.Combo6.Items.Add(rs.Fields("invno").Value.ToString.Trim())
                Else
                    frmCrd.Combo6.Items.Add("")
                End If
                rs.MoveNext()
            End While
        End If

        rs = Nothing
        mtable = Nothing
        sql = Nothing
        sql1 = Nothing
        sql2 = Nothing
        sql3 = Nothing
        pcode = Nothing
        insert = Nothing
    End Sub
End Module
