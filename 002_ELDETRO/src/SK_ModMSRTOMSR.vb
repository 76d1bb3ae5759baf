' Drives an entry form for records keyed by a serial number, with one header row in MSRTOMSR and
' any number of line rows in MSRTOMSRDETAIL. Line items are built up in MSHFlexGrid1 by adding
' from the entry boxes or pulling a row back out, and each change also adjusts running totals held
' in Text18, Text19 and Text24. Sk_AcceptMSRTOMSRSno writes the grid and header to the database,
' Sk_GetMSRTOMSRSno reads them back into the form, and Sk_DeleteMSRTOMSRSno removes both. The
' caption of Command3, set on load to "&Accept" or "&Modify", decides what happens after a save.
' Every routine uses On Error with Resume Next, so a failing statement is skipped and the rest
' still runs.
Imports ADODB
Module SK_ModMSRTOMSR
    Public Sub Sk_PrepareMSRTOMSRForm(ByVal SK_FrmMSRTOMSR)
        With SK_FrmMSRTOMSR
            ' The date is set before the serial is requested because the masked date text is
            ' passed on to SK_NewMultiIntSNo.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            ' SK_NewMultiIntSNo receives the Sno column, the MSRTOMSR table, the shared
            ' connection, the date just set and the Sdate column; its result becomes the starting
            ' serial number.
            .Text1.Text = SK_NewMultiIntSNo("Sno", "MSRTOMSR", G_Con, .MaskEdBox1.Text, "Sdate")
            Call Sk_ResizeMSRTOMSRDetailGrid(SK_FrmMSRTOMSR)
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid as a header row only, with nine columns whose order is the contract
    ''' used by the add, remove, save and load routines below.
    ''' </summary>
    Public Sub Sk_ResizeMSRTOMSRDetailGrid(ByVal SK_FrmMSRTOMSR As SK_FrmMSRTOMSR)
        Dim i As Integer
        ' Any error in the layout steps is passed over by the handler, so a partly built header
        ' still leaves the routine.
        On Error GoTo errhand
        With SK_FrmMSRTOMSR
            .MSHFlexGrid1.Clear()
            ' Two rows are set first so that FixedRows = 1 can be applied. The grid is trimmed to
            ' the header alone further down, and callers set FixedRows again once data rows exist.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 9
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            .MSHFlexGrid1.TextMatrix(0, 0) = "Product Name"
            .MSHFlexGrid1.ColWidth(0) = 3400
            ' Alignment 1 is left and 7 is right in the flex grid's alignment values, so the name
            ' column is left aligned and the numeric columns right aligned, while every heading
            ' stays left aligned.
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "Rate"
            .MSHFlexGrid1.ColWidth(1) = 900
            .MSHFlexGrid1.ColAlignment(1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "Sale Qty"
            .MSHFlexGrid1.ColWidth(2) = 900
            .MSHFlexGrid1.ColAlignment(2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            .MSHFlexGrid1.TextMatrix(0, 3) = "Sale Amt"
            .MSHFlexGrid1.ColWidth(3) = 1050
            .MSHFlexGrid1.ColAlignment(3) = 7
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1

            .MSHFlexGrid1.TextMatrix(0, 4) = "Sec Qty"
            .MSHFlexGrid1.ColWidth(4) = 1000
            .MSHFlexGrid1.ColAlignment(4) = 7
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1

            .MSHFlexGrid1.TextMatrix(0, 5) = "Sec Amt"
            .MSHFlexGrid1.ColWidth(5) = 1200
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1

            .MSHFlexGrid1.TextMatrix(0, 6) = "Cdt Qty"
            .MSHFlexGrid1.ColWidth(6) = 900
            .MSHFlexGrid1.ColAlignment(6) = 7
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1

            .MSHFlexGrid1.TextMatrix(0, 7) = "Cdt Amt"
            .MSHFlexGrid1.ColWidth(7) = 1050
            .MSHFlexGrid1.ColAlignment(7) = 7
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1

            .MSHFlexGrid1.TextMatrix(0, 8) = "Pno1"
            ' A width of 1 leaves this column practically invisible while still keeping the Pno1
            ' value that the save routine writes to the database.
            .MSHFlexGrid1.ColWidth(8) = 1
            .MSHFlexGrid1.ColAlignment(8) = 7
            .MSHFlexGrid1.ColAlignmentFixed(8) = 1

            ' This drops the spare row so the grid starts with the header only, for example Rows
            ' goes from 2 to 1.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            ' Paints each header cell in row 0 with the fixed-row colours, one cell at a time
            ' through Row and Col.
            For i = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = i
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With
        Exit Sub
errhand:
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks the entry boxes and, if they pass, appends one line to the grid, adds its amounts to
    ''' the running totals and clears the boxes for the next product.
    ''' </summary>
    Public Sub SK_FillMSRTOMSRDetailGrid(ByVal SK_FrmMSRTOMSR As SK_FrmMSRTOMSR)
        Dim i As Integer
        On Error GoTo errhand
        With SK_FrmMSRTOMSR
            ' The checks run in order, and only the first one that fails shows its message (style
            ' 64, information) and moves focus to the box at fault.
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. !!!", 64)
                .Text1.Focus()
            ElseIf Val(.Text1.Text) = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", 64)
                .Text1.Focus()
            ElseIf Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Serial Date ???", 64)
                .MaskEdBox1.Focus()
            ' The From side passes when either the name box Text2 or the head-quarter box Text4
            ' has text; the To check below works the same way with Text3 and Text5.
            ElseIf .Text2.Text.Trim = "" And .Text4.Text.Trim = "" Then
                MsgBox("Please Enter From MSR/Head Qtr. ???", 64)
                .Text2.Focus()
            ElseIf .Text3.Text.Trim = "" And .Text5.Text.Trim = "" Then
                MsgBox("Please Enter To MSR/Head Qtr. ???", 64)
                .Text3.Focus()
            ElseIf .Text11.Text.Trim = "" Then
                MsgBox("Please Enter Product Name ???", 64)
                .Text11.Focus()
            ' At least one of the sale, secondary or credit amounts must be typed, and the next
            ' check also requires at least one of them to be non-zero.
            ElseIf .Text15.Text.Trim = "" And .Text17.Text.Trim = "" And .Text22.Text.Trim = "" Then
                MsgBox("Please Enter Sale/Secondary/Credit Amt ???", 64)
                .Text15.Focus()
            ElseIf Val(.Text15.Text) = Val("0") And Val(.Text17.Text) = Val("0") And Val(.Text22.Text) = Val("0") Then
                MsgBox("Sale/Secondary/Credit Amt Cannot Be Zero ???", 64)
                .Text15.Focus()
            Else


                ' The current row count is the index of the new row: with the header only, Rows is
                ' 1, the line goes into row 1, and Rows becomes 2.
                i = .MSHFlexGrid1.Rows
                .MSHFlexGrid1.Rows = i + 1
                .MSHFlexGrid1.TextMatrix(i, 0) = .Text11.Text.Trim
                ' Amount columns are stored as two-decimal text, and quantity columns as the plain
                ' number Val returns.
                .MSHFlexGrid1.TextMatrix(i, 1) = Format((Val(.Text13.Text)), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 2) = (Val(.Text14.Text))
                .MSHFlexGrid1.TextMatrix(i, 3) = Format((Val(.Text15.Text)), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 4) = (Val(.Text16.Text))
                .MSHFlexGrid1.TextMatrix(i, 5) = Format((Val(.Text17.Text)), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 6) = (Val(.Text23.Text))
                .MSHFlexGrid1.TextMatrix(i, 7) = Format((Val(.Text22.Text)), "########0.00")
                ' Column 8 keeps the number from Text12, which the save routine writes to Pno1.
                .MSHFlexGrid1.TextMatrix(i, 8) = (Val(.Text12.Text))

                ' The running sale total is recomputed as a number and then reformatted, for
                ' example "100.00" plus "25.5" gives 125.5 and is shown as "125.50". Text19 and
                ' Text24 follow the same pattern for the secondary and credit amounts.
                .Text18.Text = Val(.Text18.Text) + (Val(.Text15.Text).ToString)
                .Text18.Text = Format((Val(.Text18.Text)), "########0.00")


                .Text19.Text = Val(.Text19.Text) + (Val(.Text17.Text).ToString)
                .Text19.Text = Format((Val(.Text19.Text)), "########0.00")

                .Text24.Text = Val(.Text24.Text) + (Val(.Text22.Text).ToString)
                .Text24.Text = Format((Val(.Text24.Text)), "########0.00")

                ' Every entry box that fed the grid is cleared, so the next product starts empty.
                ' The totals are left as they are.
                .Text11.Text = ""
                .Text13.Text = ""
                .Text14.Text = ""
                .Text15.Text = ""
                .Text16.Text = ""
                .Text17.Text = ""
                .Text12.Text = ""
                .Text23.Text = ""
                .Text22.Text = ""

                ' The fixed header row is set again once data rows exist, as the grid was cut to
                ' the header alone when it was built.
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If

                .Text11.Focus()
            End If
        End With
        Exit Sub
errhand:
        Resume Next
    End Sub
    ''' <summary>
    ''' Takes the selected grid line out, copies its cells back into the entry boxes so it can be
    ''' edited and added again, and subtracts its amounts from the running totals.
    ''' </summary>
    Public Sub SK_RemoveMSRTOMSRdetailgridItem(ByVal SK_FrmMSRTOMSR As SK_FrmMSRTOMSR)
        Dim i As Integer
        On Error GoTo errhand
        With SK_FrmMSRTOMSR
            i = .MSHFlexGrid1.Row
            ' Row 0 is the header, so nothing happens unless a data row is selected.
            If i > 0 Then

                .Text11.Text = .MSHFlexGrid1.TextMatrix(i, 0)
                .Text13.Text = .MSHFlexGrid1.TextMatrix(i, 1)
                .Text14.Text = .MSHFlexGrid1.TextMatrix(i, 2)
                .Text15.Text = .MSHFlexGrid1.TextMatrix(i, 3)
                .Text16.Text = .MSHFlexGrid1.TextMatrix(i, 4)
                .Text17.Text = .MSHFlexGrid1.TextMatrix(i, 5)
                .Text23.Text = .MSHFlexGrid1.TextMatrix(i, 6)
                .Text22.Text = .MSHFlexGrid1.TextMatrix(i, 7)
                .Text12.Text = .MSHFlexGrid1.TextMatrix(i, 8)

                ' The amounts subtracted are the ones just copied from the row, so the totals go
                ' back to what they were before that line was added, for example "125.50" minus
                ' "25.50" gives "100.00".
                .Text18.Text = Val(.Text18.Text) - Val(.Text15.Text)
                .Text18.Text = Format((Val(.Text18.Text)), "########0.00")

                .Text19.Text = Val(.Text19.Text) - Val(.Text17.Text)
                .Text19.Text = Format((Val(.Text19.Text)), "########0.00")

                .Text24.Text = Val(.Text24.Text) - Val(.Text22.Text)
                .Text24.Text = Format((Val(.Text24.Text)), "########0.00")

                ' The selected row is moved to the bottom and then removed by shrinking Rows. With
                ' data rows 1 to 3 and row 2 selected, row 2 moves to position 3 and is dropped,
                ' and the old row 3 becomes row 2.
                .MSHFlexGrid1.RowPosition(i) = (.MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If
                .Text11.Focus()
            End If
        End With
        Exit Sub
errhand:
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks the header fields, replaces every detail row for the serial with the grid contents,
    ''' then inserts or updates the header row with the totals.
    ''' </summary>
    Public Sub Sk_AcceptMSRTOMSRSno(ByVal SK_FrmMSRTOMSR As SK_FrmMSRTOMSR)
        Dim i As Integer, rcnt As Integer, msg As String, ans As MsgBoxResult, sMsg As MsgBoxStyle
        Dim dtbk3 As Recordset, srch As String
        Dim msrdetailsql As String
        On Error GoTo errhand
        With SK_FrmMSRTOMSR
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. !!!", 64)
                .Text1.Focus()
            ElseIf Val(.Text1.Text) = 0 Then
                MsgBox("Serial No. Cannot Be Zero ???", 64)
                .Text1.Focus()
            ElseIf Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Serial Date ???", 64)
                .MaskEdBox1.Focus()
            ElseIf .Text2.Text.Trim = "" And .Text4.Text.Trim = "" Then
                MsgBox("Please Enter From MSR/Head Qtr. ???", 64)
                .Text2.Focus()
            ElseIf .Text3.Text.Trim = "" And .Text5.Text.Trim = "" Then
                MsgBox("Please Enter To MSR/Head Qtr. ???", 64)
                .Text3.Focus()
            ' The From and To name boxes must differ. The comparison is on trimmed text only.
            ElseIf .Text2.Text.Trim = .Text3.Text.Trim Then

                MsgBox("From And To MSR Cannot Be Same ???", 64)
                .Text2.Focus()
            ElseIf Val(.Text18.Text) = 0 And Val(.Text19.Text) = 0 And Val(.Text20.Text) = 0 Then
                MsgBox("Please Enter Sale Amt/Sec Amt/Coll Amt ???", 64)
                .Text18.Focus()
            Else

                dtbk3 = New Recordset
                ' Every stored detail row for this serial is deleted first, so the grid's current
                ' lines fully replace whatever was saved before.
                msrdetailsql = "Select * from MSRTOMSRDETAIL Where Sno = (" & Val(.Text1.Text) & ")"
                ' Open mode 3 is a static cursor, which gives RecordCount a real count, and lock
                ' type 2 is pessimistic, which allows the deletes and inserts.
                dtbk3.Open(msrdetailsql, G_Con, 3, 2)
                rcnt = dtbk3.RecordCount
                If rcnt > 0 Then
                    Do Until dtbk3.EOF = True
                        dtbk3.Delete()

                        dtbk3.MoveNext()
                    Loop
                End If
                If Not dtbk3 Is Nothing Then
                    If dtbk3.State = 1 Then dtbk3.Close()
                End If

                If .MSHFlexGrid1.Rows > 1 Then

                    ' For each data row, the recordset is reopened on the same serial, one new
                    ' record is added from the grid cells in the column order set by the layout
                    ' routine, and the recordset is closed again.
                    For i = 1 To .MSHFlexGrid1.Rows - 1

                        Dim srcdtl As String = String.Empty
                        srcdtl = "Select * from MSRTOMSRDETAIL Where Sno = (" & Val(.Text1.Text) & ")"
                        dtbk3.Open(srcdtl, G_Con, 3, 2)
                        dtbk3.AddNew()
                        ' Sno is written from the trimmed serial text, while the queries match on
                        ' Val of the same text.
                        dtbk3.Fields("Sno").Value = .Text1.Text.Trim
                        dtbk3.Fields("Rate").Value = Val(.MSHFlexGrid1.TextMatrix(i, 1))
                        ' Pno1 comes from the narrow column 8 and is the key the load routine
                        ' joins to product to get the name back.
                        dtbk3.Fields("Pno1").Value = Val(.MSHFlexGrid1.TextMatrix(i, 8))
                        dtbk3.Fields("SaleQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 2))
                        dtbk3.Fields("SaleAmt").Value = Val(.MSHFlexGrid1.TextMatrix(i, 3))
                        dtbk3.Fields("SecQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 4))
                        dtbk3.Fields("SecAmt").Value = Val(.MSHFlexGrid1.TextMatrix(i, 5))
                        dtbk3.Fields("CreditQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 6))
                        dtbk3.Fields("CreditAmt").Value = Val(.MSHFlexGrid1.TextMatrix(i, 7))
                        dtbk3.Update()
                        If Not dtbk3 Is Nothing Then dtbk3.Close()
                    Next i

                End If

                Dim srcmsr As String = String.Empty
                srcmsr = "Select * from MSRTOMSR Where Sno = (" & Val(.Text1.Text) & ")"
                dtbk3.Open(srcmsr, G_Con, 3, 2)
                rcnt = dtbk3.RecordCount
                ' The header row is created only when none exists for this serial; otherwise the
                ' current row is edited in place and every other field below is overwritten.
                If rcnt = 0 Then
                    dtbk3.AddNew()
                End If
                If rcnt = 0 Then
                    dtbk3.Fields("Sno").Value = .Text1.Text.Trim
                End If
                ' The date is written only when the mask holds digits; an empty mask leaves Sdate
                ' as it was.
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then
                    dtbk3.Fields("Sdate").Value = .MaskEdBox1.Text
                End If
                ' The number boxes Text6, Text8, Text7 and Text9 are stored, not the name boxes,
                ' and blank boxes become 0 through Val.
                dtbk3.Fields("Frommsrno").Value = Val(.Text6.Text)
                dtbk3.Fields("FromHqrno").Value = Val(.Text8.Text)
                dtbk3.Fields("Tomsrno").Value = Val(.Text7.Text)
                dtbk3.Fields("ToHqrno").Value = Val(.Text9.Text)
                dtbk3.Fields("SaleAmt").Value = Val(.Text18.Text)
                dtbk3.Fields("SecAmt").Value = Val(.Text19.Text)
                dtbk3.Fields("CollAmt").Value = Val(.Text20.Text)
                ' A blank remark is stored as a database null rather than an empty string.
                If .Text21.Text.Trim <> "" Then
                    dtbk3.Fields("Remarks").Value = .Text21.Text.Trim
                Else
                    dtbk3.Fields("Remarks").Value = DBNull.Value
                End If
                dtbk3.Fields("CreditAmt").Value = Val(.Text24.Text)
                If rcnt = 0 Then
                    dtbk3.Update()
                Else
                    dtbk3.UpdateBatch(AffectEnum.adAffectCurrent)
                End If

                If rcnt = 0 Then
                    dtbk3.Update()
                Else
                    dtbk3.UpdateBatch(AffectEnum.adAffectCurrent)
                End If

                If Not dtbk3 Is Nothing Then dtbk3.Close()

                ' The prompt is built from the button caption with its leading ampersand removed
                ' by Mid from position 2, so "&Accept" shows as "    Accept !!! " followed by "Are
                ' You Sure ?" on a new line.
                If .Command3.Text = "&Accept" Then
                    sMsg = vbYesNo + vbQuestion
                    srch = .Command3.Text.Trim
                    msg = Space(4) & Mid(srch, 2, srch.Length) & " !!! " & vbCr & "Are You Sure ?"
                    ans = MsgBox(msg, sMsg)

                    If ans = vbYes Then
                    End If

                    ' After a new record, the form gets a fresh serial number for the same date
                    ' and focus moves to the From name.
                    .Text1.Text = SK_NewMultiIntSNo("Sno", "MSRTOMSR", G_Con, .MaskEdBox1.Text, "Sdate")
                    .Text2.Focus()
                ' After an edit, the serial box keeps its number and gets focus again.
                ElseIf .Command3.Text = "&Modify" Then
                    sMsg = vbYesNo + vbQuestion
                    srch = .Command3.Text.Trim
                    msg = Space(4) & Mid(srch, 2, Len(srch)) & " !!! " & vbCr & "Are You Sure ?"
                    ans = MsgBox(msg, sMsg)

                    If ans = vbYes Then
                    End If
                    .Text1.Focus()
                End If

            End If

        End With
        Exit Sub
errhand:
        Resume Next
    End Sub
    ''' <summary>
    ''' Deletes all detail rows and then the header row for the serial in Text1, then writes the
    ''' serial back into Text1.
    ''' </summary>
    Public Sub Sk_DeleteMSRTOMSRSno(ByVal SK_FrmMSRTOMSR As SK_FrmMSRTOMSR)
        Dim rcnt As Integer, s As Integer
        Dim dtbk3 As Recordset
        Dim sSql As String, msrsql As String
        On Error GoTo errhand
        With SK_FrmMSRTOMSR

            dtbk3 = New Recordset
            sSql = "Select * from MSRTOMSRDETAIL Where Sno = (" & Val(.Text1.Text) & ")"
            dtbk3.Open(sSql, G_Con, 3, 2)
            rcnt = dtbk3.RecordCount
            ' Each matching detail row is deleted in turn, and the cursor is then moved past it
            ' until EOF.
            If rcnt > 0 Then
                Do Until dtbk3.EOF = True
                    dtbk3.Delete()
                    dtbk3.MoveNext()
                Loop
            End If
            If Not dtbk3 Is Nothing Then dtbk3.Close()

            msrsql = "Select * from MSRTOMSR Where Sno = (" & Val(.Text1.Text) & ")"
            dtbk3.Open(msrsql, G_Con, 3, 2)
            rcnt = dtbk3.RecordCount
            ' Only the current record, the first match for the serial, is deleted from MSRTOMSR.
            If rcnt > 0 Then
                dtbk3.Delete()
            End If
            msrsql = Nothing
            If Not dtbk3 Is Nothing Then dtbk3.Close()
            ' The serial is turned into an integer and written back after the box is cleared, so
            ' text like " 12" comes back as "12". If the text is not a number, CInt fails and the
            ' handler skips on.
            s = CInt(.Text1.Text)
            .Text1.Text = ""
            .Text1.Text = s
            .Text1.Focus()
        End With
        Exit Sub
errhand:
        Resume Next
    End Sub
    ''' <summary>
    ''' Clears the form and loads the serial in Text1: detail lines into the grid, then header
    ''' fields into the boxes, and finally sets the Command3 caption that the save routine checks.
    ''' </summary>
    Public Sub Sk_GetMSRTOMSRSno(ByVal SK_FrmMSRTOMSR As SK_FrmMSRTOMSR)
        Dim i As Integer, j As Integer
        Dim dbk1 As Recordset

        Dim selrcdtl As String = String.Empty, selrcmsr As String = String.Empty
        On Error GoTo errhand
        With SK_FrmMSRTOMSR
            .Text2.Text = ""
            .Check1.Checked = False
            ' Check3 stays checked while the form is being filled and is cleared at the end of
            ' this routine.
            .Check3.Checked = True

            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text11.Text = ""
            .Text12.Text = ""
            .Text13.Text = ""
            .Text14.Text = ""
            .Text15.Text = ""
            .Text16.Text = ""
            .Text17.Text = ""
            .Text18.Text = ""
            .Text19.Text = ""
            .Text20.Text = ""
            .Text21.Text = ""
            .Text22.Text = ""
            .Text23.Text = ""
            .Text24.Text = ""

            ' The grid is rebuilt as header only before loading, so lines from a previous serial
            ' do not remain.
            Call Sk_ResizeMSRTOMSRDetailGrid(SK_FrmMSRTOMSR)

            dbk1 = New Recordset
            ' A left join to product brings in pname for each line, so detail rows come back even
            ' when no product row has that Pno1.
            selrcdtl = "Select MSRTOMSRDETAIL.*, product.pname from MSRTOMSRDETAIL left join product on MSRTOMSRDETAIL.pno1=product.pno1 Where MSRTOMSRDETAIL.Sno = (" & Val(.Text1.Text) & ")"
            ' Lock type -1 leaves the lock unspecified, as this recordset is only read.
            dbk1.Open(selrcdtl, G_Con, 3, -1)
            j = dbk1.RecordCount
            If j > 0 Then
                Do While dbk1.EOF = False
                    ' Each record becomes the next grid row, with the same column order and number
                    ' formats that the add routine uses.
                    i = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = i + 1
                    .MSHFlexGrid1.TextMatrix(i, 0) = dbk1.Fields("pname").Value
                    .MSHFlexGrid1.TextMatrix(i, 1) = Format((Val(dbk1.Fields("Rate").Value.ToString)), "########0.00")
                    .MSHFlexGrid1.TextMatrix(i, 2) = (Val(dbk1.Fields("SaleQty").Value.ToString))
                    .MSHFlexGrid1.TextMatrix(i, 3) = Format((Val(dbk1.Fields("SaleAmt").Value.ToString)), "########0.00")
                    .MSHFlexGrid1.TextMatrix(i, 4) = (Val(dbk1.Fields("SecQty").Value.ToString))
                    .MSHFlexGrid1.TextMatrix(i, 5) = Format((Val(dbk1.Fields("SecAmt").Value.ToString)), "########0.00")
                    .MSHFlexGrid1.TextMatrix(i, 6) = (Val(dbk1.Fields("CreditQty").Value.ToString))
                    .MSHFlexGrid1.TextMatrix(i, 7) = Format((Val(dbk1.Fields("CreditAmt").Value.ToString)), "########0.00")
                    .MSHFlexGrid1.TextMatrix(i, 8) = dbk1.Fields("Pno1").Value
                    dbk1.MoveNext()
                Loop
            End If

            If Not dbk1 Is Nothing Then
                dbk1.Close()
            End If

            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If
            ' The same recordset object is reopened for the header row once the detail query has
            ' been closed.
            selrcmsr = "Select * from MSRTOMSR Where Sno = (" & Val(.Text1.Text) & ")"
            dbk1.Open(selrcmsr, G_Con, 3, -1)
            j = dbk1.RecordCount
            If j > 0 Then

                If Not IsDBNull(dbk1.Fields("Sdate").Value) Then
                    If dbk1.Fields("Sdate").Value.ToString <> "" Then
                        ' A stored date is shown as day/month/year, and a null or empty value
                        ' leaves the mask blank.
                        .MaskEdBox1.Text = Format(CDate(dbk1.Fields("Sdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox1.Text = ""
                    End If
                Else
                    .MaskEdBox1.Text = ""
                End If

                If Not IsDBNull(dbk1.Fields("Frommsrno").Value) Then
                    .Text6.Text = dbk1.Fields("Frommsrno").Value
                Else
                    .Text6.Text = ""
                End If
                ' A name is looked up through SK_CodeStr only when the stored number is above 0.
                ' Otherwise the name box keeps the empty text set at the start.
                If Val(.Text6.Text) > 0 Then
                    .Text2.Text = SK_CodeStr("Msrname", "Msrno", Val(.Text6.Text), "msr", G_Con)
                End If

                If Not IsDBNull(dbk1.Fields("FromHqrno").Value) Then
                    .Text8.Text = dbk1.Fields("FromHqrno").Value
                Else
                    ' A null head-quarter number is shown as 0, so the lookup just below is
                    ' skipped.
                    .Text8.Text = 0
                End If
                If Val(.Text8.Text) > 0 Then
                    .Text4.Text = SK_CodeStr("districtname", "districtno", Val(.Text8.Text), "district", G_Con)
                End If

                If Not IsDBNull(dbk1.Fields("Tomsrno").Value) Then
                    .Text7.Text = dbk1.Fields("Tomsrno").Value
                Else
                    .Text7.Text = 0
                End If
                If Val(.Text7.Text) > 0 Then
                    .Text3.Text = SK_CodeStr("Msrname", "Msrno", Val(.Text7.Text), "msr", G_Con)
                End If

                If Not IsDBNull(dbk1.Fields("ToHqrno").Value) Then
                    .Text9.Text = dbk1.Fields("ToHqrno").Value
                Else
                    .Text9.Text = 0
                End If
                If Val(.Text9.Text) > 0 Then
                    .Text5.Text = SK_CodeStr("districtname", "districtno", Val(.Text9.Text), "district", G_Con)
                End If

                ' Totals are read with ToString and Val, so a null amount comes out as "0.00".
                .Text18.Text = Format((Val(dbk1.Fields("SaleAmt").Value.ToString)), "########0.00")
                .Text19.Text = Format((Val(dbk1.Fields("SecAmt").Value.ToString)), "########0.00")
                .Text20.Text = Format((Val(dbk1.Fields("CollAmt").Value.ToString)), "########0.00")
                .Text24.Text = Format((Val(dbk1.Fields("CreditAmt").Value.ToString)), "########0.00")

                If Not IsDBNull(dbk1.Fields("Remarks").Value) Then
                    If dbk1.Fields("Remarks").Value.ToString <> "" Then
                        .Text21.Text = dbk1.Fields("Remarks").Value
                    Else
                        .Text21.Text = ""
                    End If
                Else
                    .Text21.Text = ""
                End If

                ' A found header sets the caption to "&Modify"; no header sets it to "&Accept",
                ' which picks the branch taken after the next save.
                .Command3.Text = "&Modify"

            Else
                .Command3.Text = "&Accept"
            End If
            If Not dbk1 Is Nothing Then dbk1.Close()

            .Check3.Checked = False

        End With

        Exit Sub
errhand:
        Resume Next

    End Sub
    ''' <summary>
    ''' Given a head-quarter (district) number, fills P_Nbox with an MSR name and P_Tbox with its
    ''' number, taken from the first row found.
    ''' </summary>
    Public Function Sk_GetMSRTOMSRHQRMSR(ByRef P_Hqrno As Object, ByRef P_Nbox As TextBox, ByRef P_Tbox As TextBox)
        Dim j As Integer
        Dim rs As Recordset
        Dim qur As String = String.Empty, mstid As String = String.Empty
        On Error GoTo errhand
        rs = New Recordset
        ' The first query links the MSR to the district through partysharedetail and party; only
        ' the first returned row is used.
        qur = "SELECT msr.msrname As MSR, msr.msrno As msrno FROM (msr INNER JOIN partysharedetail ON msr.msrno = partysharedetail.msrno) INNER JOIN (party INNER JOIN district ON party.partydistrict = district.districtno) ON partysharedetail.partycode = party.pcode Where district.districtno = (" & Val(P_Hqrno) & ")"
        rs.Open(qur, G_Con, 3, -1)
        j = rs.RecordCount
        ' Null or empty fields clear the matching box, and when no row is found neither box is
        ' changed at this step.
        If j > 0 Then
            If Not IsDBNull(rs.Fields("MSR").Value) Then
                If rs.Fields("MSR").Value.ToString <> "" Then
                    P_Nbox.Text = rs.Fields("MSR").Value
                Else
                    P_Nbox.Text = ""
                End If
            Else
                P_Nbox.Text = ""
            End If
            If Not IsDBNull(rs.Fields("msrno").Value) Then
                If rs.Fields("msrno").Value.ToString <> "" Then
                    P_Tbox.Text = rs.Fields("msrno").Value
                Else
                    P_Tbox.Text = ""
                End If
            Else
                P_Tbox.Text = ""
            End If
        End If

        If Not rs Is Nothing Then
            rs.Close()
        End If

        ' Only when the first query found nothing, a second query links the MSR straight through
        ' party.msrno. If that also finds nothing, both boxes keep their earlier text.
        If j = 0 Then
            ' Val of the passed object is used in the filter, so a non-numeric value searches for
            ' district 0.
            mstid = "SELECT msr.msrname As MSR, msr.msrno As msrno FROM msr INNER JOIN (party INNER JOIN district ON party.partydistrict = district.districtno) ON msr.msrno = party.msrno Where district.districtno = (" & Val(P_Hqrno) & ")"
            rs.Open(mstid, G_Con, 3, -1)
            j = rs.RecordCount
            If j > 0 Then
                If Not IsDBNull(rs.Fields("MSR").Value) Then
                    If rs.Fields("MSR").Value.ToString <> "" Then
                        P_Nbox.Text = rs.Fields("MSR").Value
                    Else
                        P_Nbox.Text = ""
                    End If
                Else
                    P_Nbox.Text = ""
                End If
                If Not IsDBNull(rs.Fields("msrno").Value) Then
                    If rs.Fields("msrno").Value.ToString <> "" Then
                        P_Tbox.Text = rs.Fields("msrno").Value
                    Else
                        P_Tbox.Text = ""
                    End If
                Else
                    P_Tbox.Text = ""
                End If
            End If
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End If
        Exit Function
errhand:
        Resume Next
    End Function
    ''' <summary>
    ''' Works the other way from the function above: given an MSR number, fills P_Nbox with a
    ''' head-quarter name and P_Tbox with its district number.
    ''' </summary>
    Public Function Sk_GetMSRHQRMSRTOMSR(ByRef P_Msrno As Object, ByRef P_Nbox As TextBox, ByRef P_Tbox As TextBox)
        Dim sql As String = String.Empty, msrsql As String = String.Empty
        Dim j As Integer
        Dim rs As New Recordset
        On Error GoTo errhand
        ' Distinct removes repeated districts produced by the joins, but only the first remaining
        ' row is copied into the boxes.
        sql = "SELECT Distinct district.districtname As HQR,district.districtno As Hqrno FROM (msr INNER JOIN partysharedetail ON msr.msrno = partysharedetail.msrno) INNER JOIN (party INNER JOIN district ON party.partydistrict = district.districtno) ON partysharedetail.partycode = party.pcode Where msr.msrno = (" & Val(P_Msrno) & ")"
        rs.Open(sql, G_Con, 3, -1)
        j = rs.RecordCount
        If j > 0 Then
            If Not IsDBNull(rs.Fields("HQR").Value) Then
                If rs.Fields("HQR").Value.ToString <> "" Then
                    P_Nbox.Text = rs.Fields("HQR").Value
                Else
                    P_Nbox.Text = ""
                End If
            Else
                P_Nbox.Text = ""
            End If
            If Not IsDBNull(rs.Fields("Hqrno").Value) Then
                If rs.Fields("Hqrno").Value.ToString <> "" Then
                    P_Tbox.Text = rs.Fields("Hqrno").Value
                Else
                    P_Tbox.Text = ""
                End If
            Else
                P_Tbox.Text = ""
            End If
        End If
        If Not rs Is Nothing Then
            rs.Close()
        End If

        ' The fallback through party.msrno runs only when the share-detail path returned no rows.
        ' With no row from either, the boxes are left unchanged.
        If j = 0 Then
            msrsql = "SELECT Distinct district.districtname As HQR,district.districtno As Hqrno FROM msr INNER JOIN (party INNER JOIN district ON party.partydistrict = district.districtno) ON msr.msrno = party.msrno Where msr.msrno = (" & Val(P_Msrno) & ")"
            rs.Open(msrsql, G_Con, 3, -1)
            j = rs.RecordCount
            If j > 0 Then
                If Not IsDBNull(rs.Fields("HQR").Value) Then
                    If rs.Fields("HQR").Value.ToString <> "" Then
                        P_Nbox.Text = rs.Fields("HQR").Value
                    Else
                        P_Nbox.Text = ""
                    End If
                Else
                    P_Nbox.Text = ""
                End If
                If Not IsDBNull(rs.Fields("Hqrno").Value) Then
                    If rs.Fields("Hqrno").Value.ToString <> "" Then
                        P_Tbox.Text = rs.Fields("Hqrno").Value
                    Else
                        P_Tbox.Text = ""
                    End If
                Else
                    P_Tbox.Text = ""
                End If
            End If
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End If
        Exit Function
errhand:
        Resume Next
    End Function
End Module
