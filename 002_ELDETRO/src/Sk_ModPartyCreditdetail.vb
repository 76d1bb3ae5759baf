''' <summary>
''' Keeps a party's credit rules in a 10-column flex grid on Sk_FrmPartyCreditdetail and writes them
''' back to the PartyCreditdetail table. Showing the form resets the instant-save flag, fills the
''' grid from a joined query and opens it modally. If the grid control is not ready yet, the load is
''' parked in the form's Tag and replayed later by Sk_LoadPendingPartyCreditGrid. The user adds rows
''' from the text boxes after validation, and removes rows back into those boxes for editing. Saving
''' deletes the party's table rows and inserts every grid row whose party list contains that party;
''' the immediate save also sets a flag that lets a later main save for the same party be skipped.
''' </summary>
Module Sk_ModPartyCreditdetail
    ''' <summary>
    ''' Marks a deferred load in the form's Tag as prefix, party code, "|", then 1 or 0 for forced
    ''' headers. For example, "LOAD_PENDING:25|1" asks for party 25 with headers reapplied.
    ''' </summary>
    Public Const SkPartyCreditPendingTagPrefix As String = "LOAD_PENDING:"
    ''' <summary>
    ''' Set to True only by Sk_SavePartyCrdetailImmediate and cleared by
    ''' Sk_ResetPartyCreditInstantSave. Showing, adding, removing and accepting all clear it, so it
    ''' only survives until the next grid edit.
    ''' </summary>
    Friend SkPartyCreditInstantSaved As Boolean = False
    ''' <summary>
    ''' The party code the instant save was made for. -1 means none; the show path only loads codes
    ''' of 0 or more.
    ''' </summary>
    Friend SkPartyCreditInstantSavedPcode As Integer = -1

    ''' <summary>
    ''' Header texts by column index. This order must match the SELECT column order in
    ''' Sk_GetPartyCreditQuery and the TextMatrix indices used by add, remove, insert and duplicate
    ''' checks. Column 6 carries the series/group/company/product code and column 7 the party code
    ''' list.
    ''' </summary>
    Private ReadOnly SkPartyCreditHeaders() As String = {
        "Type Name",
        "Sers/Grp/Cmp/Prod/Cre Name",
        "Cretria/Qty/Cr Limit",
        "D/M Ws/Cr Days",
        "Locking Days",
        "Bills For Locking",
        "Seriesno",
        "Pcode",
        "Monthly Gross",
        "Party Limit"
        }

    ''' <summary>
    ''' All of these checks must pass before the ActiveX grid is touched. If any fails,
    ''' Sk_LoadPartyCreditGrid defers the load through the Tag instead of filling the grid.
    ''' </summary>
    Private Function Sk_IsPartyCreditGridReady(ByRef frm As Sk_FrmPartyCreditdetail) As Boolean
        If frm Is Nothing Then Return False
        If frm.MSHFlexGrid1 Is Nothing Then Return False
        If frm.MSHFlexGrid1.IsDisposed Then Return False
        If Not frm.MSHFlexGrid1.IsHandleCreated Then Return False
        If Not frm.MSHFlexGrid1.Created Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Unbinds any recordset so the later Rows and TextMatrix edits act on an unbound grid. A
    ''' failure here is ignored, because the grid may have no binding at all.
    ''' </summary>
    Private Sub Sk_ClearPartyCreditGridBinding(ByRef frm As Sk_FrmPartyCreditdetail)
        If frm Is Nothing Then Exit Sub
        If frm.MSHFlexGrid1 Is Nothing Then Exit Sub
        Try
            frm.MSHFlexGrid1.Recordset = Nothing
        Catch
        End Try
    End Sub

    Friend Sub Sk_ResetPartyCreditInstantSave()
        SkPartyCreditInstantSaved = False
        SkPartyCreditInstantSavedPcode = -1
    End Sub

    ''' <summary>
    ''' Example: after an immediate save for party 25 this returns True for 25 and False for 30. It
    ''' returns False for every party once the flag is reset.
    ''' </summary>
    Friend Function Sk_ShouldSkipPartyCreditMainSave(ByVal partyCode As Integer) As Boolean
        If Not SkPartyCreditInstantSaved Then Return False
        Return SkPartyCreditInstantSavedPcode = partyCode
    End Function

    ''' <summary>
    ''' Replays a load that Sk_LoadPartyCreditGrid parked while the grid was not ready. For Tag
    ''' "LOAD_PENDING:25|1" the split gives {"25","1"}, so party 25 is loaded with forced headers. A
    ''' missing second part means no forced headers, and a non-numeric code becomes 0 through Val,
    ''' which loads the all-party rows.
    ''' </summary>
    Friend Sub Sk_LoadPendingPartyCreditGrid(ByRef frm As Sk_FrmPartyCreditdetail)
        If frm Is Nothing Then Exit Sub
        If frm.Tag Is Nothing Then Exit Sub

        Dim currentTag As String = frm.Tag.ToString()
        If Not currentTag.StartsWith(SkPartyCreditPendingTagPrefix) Then Exit Sub
        Dim pendingParams As String = currentTag.Substring(SkPartyCreditPendingTagPrefix.Length)

        Dim pendingData() As String = Split(pendingParams, "|")
        Dim pendingPartyCode As Integer = Val(pendingData(0))
        Dim pendingForceHeaders As Boolean = False
        If pendingData.Length > 1 Then
            pendingForceHeaders = (Val(pendingData(1)) = 1)
        End If

        ' The Tag is cleared before loading so the same request is not replayed twice. If the grid
        ' is still not ready, Sk_LoadPartyCreditGrid writes a fresh pending tag.
        frm.Tag = ""

        If pendingPartyCode < 0 Then
            Exit Sub
        End If

        Sk_LoadPartyCreditGrid(frm, pendingPartyCode, pendingForceHeaders)
    End Sub

    ''' <summary>
    ''' Rewrites the header texts and fixed-row colours after the data rows are filled. Row 0 is
    ''' created first if the grid has no rows, and any grid error is swallowed.
    ''' </summary>
    Private Sub Sk_ApplyPartyCreditGridHeaders(ByRef frm As Sk_FrmPartyCreditdetail)
        If Not Sk_IsPartyCreditGridReady(frm) Then Exit Sub
        Try
            ' TextMatrix(0, i) needs row 0 to exist.
            If frm.MSHFlexGrid1.Rows <= 0 Then
                frm.MSHFlexGrid1.Rows = 1
            End If

            For i As Integer = 0 To SkPartyCreditHeaders.Length - 1
                frm.MSHFlexGrid1.TextMatrix(0, i) = SkPartyCreditHeaders(i)
                frm.MSHFlexGrid1.Row = 0
                frm.MSHFlexGrid1.Col = i
                frm.MSHFlexGrid1.CellBackColor = frm.MSHFlexGrid1.BackColorFixed
                frm.MSHFlexGrid1.CellForeColor = frm.MSHFlexGrid1.ForeColorFixed
            Next i
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Text2 holds the party code that Sk_FillPartyCrdetailGrid later writes into column 7 of new
    ''' rows. Code 0 is shown as "All Party"; any other code gets its name through SK_CodeStr with
    ''' the pname, Pcode and Party arguments.
    ''' </summary>
    Private Sub Sk_SetPartyCreditHeader(ByRef frm As Sk_FrmPartyCreditdetail, ByVal partyCode As Integer)
        frm.Text2.Text = partyCode
        If partyCode = 0 Then
            frm.Label8.Text = "All Party"
        Else
            frm.Label8.Text = CStr(SK_CodeStr("pname", "Pcode", CStr(partyCode), "Party", G_Con))
        End If
    End Sub

    ''' <summary>
    ''' For a party above 0 the filter also takes the all-party rows (Pcode 0). Party 25 gives
    ''' "(VAL(PartyCreditdetail.Pcode) = 25 OR VAL(PartyCreditdetail.Pcode) = 0)", while party 0
    ''' gives only the all-party rows.
    ''' </summary>
    Private Function Sk_GetPartyCreditQuery(ByVal partyCode As Integer) As String
        Dim whereClause As String = "VAL(PartyCreditdetail.Pcode) = " & CStr(partyCode)

        If partyCode > 0 Then
            whereClause = "(" & whereClause & " OR VAL(PartyCreditdetail.Pcode) = 0)"
        End If

        ' stype 1–5 shows as SERIES/GROUP/COMPANY/PRODUCT/GROSS, and any other value shows as
        ' SERIES. Seriesno is joined against all four lookup tables, and stype picks which join
        ' supplies the name and the code column. DailyMonthlyWise is shown as text in column 2 for
        ' GROUP, column 3 for PRODUCT and column 1 for GROSS; Sk_InsertPartyCreditDetailRow maps
        ' these back. Rows sort with all-party rows first, then by stype, then by name.
        Return "SELECT iif(PartyCreditdetail.stype=1,'SERIES',IIF(PartyCreditdetail.stype=2,'GROUP',IIF(PartyCreditdetail.stype=3,'COMPANY',IIF(PartyCreditdetail.stype=4,'PRODUCT',IIF(PartyCreditdetail.stype=5,'GROSS','SERIES'))))) AS STYPE, iif(PartyCreditdetail.stype=1,Billseries.SeriesName,IIF(PartyCreditdetail.stype=2,[group].groupname,IIF(PartyCreditdetail.stype=3,party.pname,IIF(PartyCreditdetail.stype=4,product.pname, IIF(PartyCreditdetail.stype=5,iif(PartyCreditdetail.DailyMonthlyWise=1,'INV WISE',iif(PartyCreditdetail.DailyMonthlyWise=2,'DAY WISE',iif(PartyCreditdetail.DailyMonthlyWise=3,'MONTH WISE','FINANCIAL YEAR WISE'))),Billseries.SeriesName))))) AS seriesname, iif(PartyCreditdetail.stype=2,iif(PartyCreditdetail.DailyMonthlyWise=1,'INV WISE',iif(PartyCreditdetail.DailyMonthlyWise=2,'DAY WISE',iif(PartyCreditdetail.DailyMonthlyWise=3,'MONTH WISE','FINANCIAL YEAR WISE'))), iif(PartyCreditdetail.stype=4,PartyCreditdetail.Qty,PartyCreditdetail.Creditlimit)) As Crlimit, iif(PartyCreditdetail.stype=4,iif(PartyCreditdetail.DailyMonthlyWise=1,'INV WISE',iif(PartyCreditdetail.DailyMonthlyWise=2,'DAY WISE','MONTH WISE')),PartyCreditdetail.Creditdays) As Crdays, PartyCreditdetail.Lockingdays, PartyCreditdetail.billsforlocking, iif(PartyCreditdetail.stype=1,Billseries.SerialNo,IIF(PartyCreditdetail.stype=2,[group].gno,IIF(PartyCreditdetail.stype=3,party.pcode,IIF(PartyCreditdetail.stype=4,Product.pno1,Billseries.SerialNo)))) AS SerialNo, PartyCreditdetail.Pcode, PartyCreditdetail.monthlygross, IIF(VAL(PartyCreditdetail.Pcode) = 0, 'All', '') AS partyLimit  FROM (((PartyCreditdetail LEFT JOIN Billseries ON PartyCreditdetail.Seriesno = Billseries.SerialNo)  LEFT JOIN [group] ON PartyCreditdetail.Seriesno = [group].gno)  LEFT JOIN party ON PartyCreditdetail.Seriesno = party.pcode)  LEFT JOIN product ON PartyCreditdetail.Seriesno = product.pno1  WHERE " & whereClause & " ORDER BY IIF(VAL(PartyCreditdetail.Pcode) = 0, 0, 1), PartyCreditdetail.stype, 2"
    End Function

    ''' <summary>
    ''' Rebuilds an empty grid with one header row and 10 columns. It is called on every load before
    ''' rows are appended from the recordset.
    ''' </summary>
    Private Sub Sk_ConfigurePartyCreditGrid(ByRef frm As Sk_FrmPartyCreditdetail)
        If Not Sk_IsPartyCreditGridReady(frm) Then Exit Sub
        Try
            Sk_ClearPartyCreditGridBinding(frm)
            frm.MSHFlexGrid1.Clear()
            ' Rows is 2 while FixedRows is set to 1, so the grid still has a data row at that
            ' moment. Rows is then cut back to 1, leaving only the header.
            frm.MSHFlexGrid1.Rows = 2
            frm.MSHFlexGrid1.Cols = 10
            frm.MSHFlexGrid1.FixedRows = 1
            frm.MSHFlexGrid1.FixedCols = 0

            If frm.MSHFlexGrid1.Rows > 1 Then
                frm.MSHFlexGrid1.Rows = frm.MSHFlexGrid1.Rows - 1
                For i As Integer = 0 To 9
                    frm.MSHFlexGrid1.Row = 0
                    frm.MSHFlexGrid1.Col = i
                    frm.MSHFlexGrid1.CellBackColor = frm.MSHFlexGrid1.BackColorFixed
                    frm.MSHFlexGrid1.CellForeColor = frm.MSHFlexGrid1.ForeColorFixed
                Next i
            End If

            frm.MSHFlexGrid1.TextMatrix(0, 0) = SkPartyCreditHeaders(0)
            ' Alignment 1 is left-centre and 7 is right-centre. The numeric columns 4, 5 and 8 are
            ' right-aligned, and every header cell is left-aligned.
            frm.MSHFlexGrid1.ColWidth(0) = 1650
            frm.MSHFlexGrid1.ColAlignment(0) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(0) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 1) = SkPartyCreditHeaders(1)
            frm.MSHFlexGrid1.ColWidth(1) = 2850
            frm.MSHFlexGrid1.ColAlignment(1) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(1) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 2) = SkPartyCreditHeaders(2)
            frm.MSHFlexGrid1.ColWidth(2) = 1750
            frm.MSHFlexGrid1.ColAlignment(2) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(2) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 3) = SkPartyCreditHeaders(3)
            frm.MSHFlexGrid1.ColWidth(3) = 1570
            frm.MSHFlexGrid1.ColAlignment(3) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(3) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 4) = SkPartyCreditHeaders(4)
            frm.MSHFlexGrid1.ColWidth(4) = 1350
            frm.MSHFlexGrid1.ColAlignment(4) = 7
            frm.MSHFlexGrid1.ColAlignmentFixed(4) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 5) = SkPartyCreditHeaders(5)
            frm.MSHFlexGrid1.ColWidth(5) = 1550
            frm.MSHFlexGrid1.ColAlignment(5) = 7
            frm.MSHFlexGrid1.ColAlignmentFixed(5) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 6) = SkPartyCreditHeaders(6)
            ' Columns 6 and 7 are width 1, so they are practically hidden, but they still carry
            ' the lookup code and party list that save, remove and Sk_RowBelongsToSaveTarget read.
            frm.MSHFlexGrid1.ColWidth(6) = 1
            frm.MSHFlexGrid1.ColAlignment(6) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(6) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 7) = SkPartyCreditHeaders(7)
            frm.MSHFlexGrid1.ColWidth(7) = 1
            frm.MSHFlexGrid1.ColAlignment(7) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(7) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 8) = SkPartyCreditHeaders(8)
            frm.MSHFlexGrid1.ColWidth(8) = 1400
            frm.MSHFlexGrid1.ColAlignment(8) = 7
            frm.MSHFlexGrid1.ColAlignmentFixed(8) = 1

            frm.MSHFlexGrid1.TextMatrix(0, 9) = SkPartyCreditHeaders(9)
            frm.MSHFlexGrid1.ColWidth(9) = 1500
            frm.MSHFlexGrid1.ColAlignment(9) = 1
            frm.MSHFlexGrid1.ColAlignmentFixed(9) = 1

            ' Label7 shows the data row count, Rows minus the header row, which is 0 right after
            ' configuring.
            frm.Label7.Text = (frm.MSHFlexGrid1.Rows - 1)
        Catch ex As AxHost.InvalidActiveXStateException
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' If the grid is not ready, the request is stored in the Tag and nothing is loaded. Otherwise
    ''' the grid is reset and one row is appended per record, with null fields shown as "". For
    ''' example, three records leave Rows at 4 and Label7 at 3.
    ''' </summary>
    Private Sub Sk_LoadPartyCreditGrid(ByRef frm As Sk_FrmPartyCreditdetail, ByVal partyCode As Integer, Optional ByVal forceHeaders As Boolean = False)
        If Not Sk_IsPartyCreditGridReady(frm) Then
            frm.Tag = SkPartyCreditPendingTagPrefix & partyCode.ToString() & "|" & If(forceHeaders, "1", "0")
            Exit Sub
        End If

        Dim Rscredit As New ADODB.Recordset
        Dim i As Integer
        frm.Tag = ""

        Sk_ConfigurePartyCreditGrid(frm)

        ' Cursor type 3 is a static cursor, which gives the RecordCount tested on the next line.
        Rscredit.Open(Sk_GetPartyCreditQuery(partyCode), G_Con, 3, -1)
        If Rscredit.RecordCount > 0 Then
            Rscredit.MoveFirst()
            Do While Not Rscredit.EOF
                i = frm.MSHFlexGrid1.Rows

                frm.MSHFlexGrid1.Rows = i + 1
                frm.MSHFlexGrid1.TextMatrix(i, 0) = IIf(IsDBNull(Rscredit.Fields(0).Value), "", Rscredit.Fields(0).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 1) = IIf(IsDBNull(Rscredit.Fields(1).Value), "", Rscredit.Fields(1).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 2) = IIf(IsDBNull(Rscredit.Fields(2).Value), "", Rscredit.Fields(2).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 3) = IIf(IsDBNull(Rscredit.Fields(3).Value), "", Rscredit.Fields(3).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 4) = IIf(IsDBNull(Rscredit.Fields(4).Value), "", Rscredit.Fields(4).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 5) = IIf(IsDBNull(Rscredit.Fields(5).Value), "", Rscredit.Fields(5).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 6) = IIf(IsDBNull(Rscredit.Fields(6).Value), "", Rscredit.Fields(6).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 7) = IIf(IsDBNull(Rscredit.Fields(7).Value), "", Rscredit.Fields(7).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 8) = IIf(IsDBNull(Rscredit.Fields(8).Value), "", Rscredit.Fields(8).Value.ToString())
                frm.MSHFlexGrid1.TextMatrix(i, 9) = IIf(IsDBNull(Rscredit.Fields(9).Value), "", Rscredit.Fields(9).Value.ToString())
                Rscredit.MoveNext()
            Loop
        End If

        ' Only the show path asks for this, so the read-only load leaves the headers set by
        ' Sk_ConfigurePartyCreditGrid.
        If forceHeaders Then
            Sk_ApplyPartyCreditGridHeaders(frm)
        End If
        frm.Label7.Text = (frm.MSHFlexGrid1.Rows - 1)

        ' The recordset is closed only if it is still open.
        If Not (Rscredit Is Nothing) Then
            If (Rscredit.State <> 0) Then Rscredit.Close()
        End If

        Rscredit = Nothing
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes. If the form is already visible, it is only brought
    ''' forward.
    ''' </summary>
    Private Sub Sk_ShowPartyCreditDialog(ByRef frm As Sk_FrmPartyCreditdetail)
        frm.Text1.Text = (10)

        If Not (frm.Visible) Then
            frm.ShowDialog()
        Else
            frm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Party code 0 is allowed here and means all parties, while a negative code shows nothing. The
    ''' order matters: the flag is reset and the header and grid are filled before the modal dialog
    ''' opens. With On Error Resume Next semantics, a failing step is skipped and the next one still
    ''' runs.
    ''' </summary>
    Friend Function Sk_ShowPartyCrdetailForm(ByRef P_PCODE) As Object
        On Error GoTo 1

        Dim partyCode As Integer = Val(P_PCODE)
        If Val(P_PCODE) >= 0 Then
            With Sk_FrmPartyCreditdetail
                Sk_ResetPartyCreditInstantSave()
                Sk_SetPartyCreditHeader(Sk_FrmPartyCreditdetail, partyCode)
                Sk_LoadPartyCreditGrid(Sk_FrmPartyCreditdetail, partyCode, True)
                Sk_ShowPartyCreditDialog(Sk_FrmPartyCreditdetail)

            End With
        End If
        Exit Function
1:
        Resume Next
    End Function


    ''' <summary>
    ''' Fills the form without showing it and without forced headers. It only acts for party codes
    ''' above 0, so the all-party view is not loaded through this path.
    ''' </summary>
    Friend Function Sk_ShowPartyCrdetailFormRead(ByRef P_PCODE) As Object
        On Error GoTo 1

        Dim partyCode As Integer = Val(P_PCODE)
        If Val(P_PCODE) > 0 Then
            With Sk_FrmPartyCreditdetail
                Sk_ResetPartyCreditInstantSave()
                Sk_SetPartyCreditHeader(Sk_FrmPartyCreditdetail, partyCode)
                Sk_LoadPartyCreditGrid(Sk_FrmPartyCreditdetail, partyCode, False)
            End With
        End If
        Exit Function
1:
        Resume Next
    End Function

    ''' <summary>
    ''' Validates the input boxes and appends one grid row. The checks run in order: type present,
    ''' name present, lookup code above 0 for the four lookup types, no duplicate row, then
    ''' type-specific values. Every accepted branch jumps to label 2; an unmatched type name adds
    ''' nothing.
    ''' </summary>
    Friend Sub SK_FillPartyCrdetailGrid()
        On Error GoTo 1

        Dim rCount As Integer
        Dim StrType As String = String.Empty

        With Sk_FrmPartyCreditdetail
            StrType = UCase(Trim(.txtStype.Text))

            ' SK_Strvalidate is given Text3/Text4 with the code and name columns of the table that
            ' matches the type. Text4 must end above 0 for these four types to pass the check that
            ' follows.
            If StrType = "SERIES" Then
                SK_Strvalidate(.Text3, .Text4, "Serialno", "SeriesName", "Billseries", G_Con, "")
            ElseIf StrType = "GROUP" Then
                SK_Strvalidate(.Text3, .Text4, "gno", "groupname", "[group]", G_Con, "")
            ElseIf StrType = "COMPANY" Then
                SK_Strvalidate(.Text3, .Text4, "pcode", "pname", "party", G_Con, "")
            ElseIf StrType = "PRODUCT" Then
                SK_Strvalidate(.Text3, .Text4, "Pno1", "pname", "Product", G_Con, "")
            End If

            If (.txtStype.Text.Trim = "") Then
                MsgBox("Please Enter Type Name ???", MsgBoxStyle.Information)
                .txtStype.Focus()
            ElseIf (.Text3.Text.Trim = "") Then
                MsgBox("Please Enter Series/Group/Company Name/Product Name/Creteria ???", MsgBoxStyle.Information)
                .Text3.Focus()
            ElseIf ((StrType = "SERIES") Or (StrType = "GROUP") Or (StrType = "COMPANY") Or (StrType = "PRODUCT")) And (Val(.Text4.Text) <= 0) Then
                MsgBox("Please Select Valid " & StrType & " Name ???", MsgBoxStyle.Information)
                .Text3.Focus()

            ElseIf Sk_DuplicateSeries() = True Then
                MsgBox("Duplicate Series/Group/Company/Product/Creteria Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()

            ElseIf (.txtStype.Text.Trim <> "") Then
                ' GROUP, COMPANY and GROSS need a monthly gross above 0, and GROUP also needs the
                ' criterion text in Text5. GROSS has no lookup, so Text3 itself holds the
                ' criterion, which the insert later reads from column 1.
                If ((.txtStype.Text.Trim = "GROUP") Or (.txtStype.Text.Trim = "COMPANY") Or (.txtStype.Text.Trim = "GROSS")) Then
                    If Val(.txtmonthgross.Text) <= 0 Then
                        MsgBox("Please Enter Monthly Gross Value ???", MsgBoxStyle.Information)
                        .txtmonthgross.Focus()
                    ElseIf (.txtStype.Text.Trim = "GROUP") Then
                        If (.Text5.Text.Trim = "") Then
                            MsgBox("Please Select The Creteria ???", MsgBoxStyle.Information)
                            .Text5.Focus()
                        Else
                            GoTo 2
                        End If
                    Else
                        GoTo 2
                    End If
                ElseIf .txtStype.Text.Trim = "PRODUCT" Then
                    If Val(.Text5.Text) <= 0 Then
                        MsgBox("Please Enter Product Qty Value ???", MsgBoxStyle.Information)
                        .Text5.Focus()
                    ElseIf (.Text6.Text.Trim = "") Then
                        MsgBox("Please Select The Creteria Wise ???", MsgBoxStyle.Information)
                        .Text6.Focus()
                    Else
                        GoTo 2
                    End If
                ElseIf (.txtStype.Text.Trim = "SERIES") Then
                    ' For SERIES, at least one of credit limit, credit days, locking days and
                    ' bills for locking must be non-zero.
                    If (Val(.Text5.Text) + Val(.Text6.Text) + Val(.Text7.Text) + Val(.Text8.Text)) = 0 Then
                        MsgBox("Please Enter Atleast One Value ???", MsgBoxStyle.Information)
                        .Text5.Focus()
                    Else
                        GoTo 2
                    End If
                End If
            Else
                If .Text5.Visible = True Then
                    If (Val(.Text5.Text) + Val(.Text6.Text) + Val(.Text7.Text) + Val(.Text8.Text)) = 0 Then
                        MsgBox("Please Enter Atleast One Value ???", MsgBoxStyle.Information)
                        .Text5.Focus()
                    Else
                        GoTo 2
                    End If
                Else
2:
                    ' Editing the grid voids any earlier instant save. The grid is unbound so the
                    ' added row stays in the unbound grid.
                    Call Sk_ResetPartyCreditInstantSave()
                    Call Sk_ClearPartyCreditGridBinding(Sk_FrmPartyCreditdetail)
                    rCount = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = rCount + 1
                    .MSHFlexGrid1.TextMatrix(rCount, 0) = .txtStype.Text
                    .MSHFlexGrid1.TextMatrix(rCount, 1) = .Text3.Text
                    If .MSHFlexGrid1.TextMatrix(rCount, 0).Trim = "GROUP" Then
                        ' GROUP keeps the criterion text in column 2, and other types store a
                        ' two-decimal number: "1500" becomes "1500.00".
                        .MSHFlexGrid1.TextMatrix(rCount, 2) = Trim(.Text5.Text)
                    Else
                        .MSHFlexGrid1.TextMatrix(rCount, 2) = Format(Val(.Text5.Text), "########0.00")
                    End If
                    If .MSHFlexGrid1.TextMatrix(rCount, 0).Trim = "PRODUCT" Then
                        .MSHFlexGrid1.TextMatrix(rCount, 3) = .Text6.Text.Trim
                    ElseIf .MSHFlexGrid1.TextMatrix(rCount, 0).Trim = "GROUP" Then
                        .MSHFlexGrid1.TextMatrix(rCount, 3) = .Text6.Text.Trim
                    Else
                        .MSHFlexGrid1.TextMatrix(rCount, 3) = Val(.Text6.Text)
                    End If
                    .MSHFlexGrid1.TextMatrix(rCount, 4) = Val(.Text7.Text)
                    .MSHFlexGrid1.TextMatrix(rCount, 5) = Val(.Text8.Text)
                    .MSHFlexGrid1.TextMatrix(rCount, 6) = Val(.Text4.Text)
                    ' Column 7 is the party code followed by any extra codes. Text2 25 with
                    ' Txtgwpcode "31,40" gives "25,31,40"; for GROUP rows the save inserts one
                    ' table row per code in this list.
                    If .Txtgwpcode.Text.Trim.Length > 0 Then
                        .MSHFlexGrid1.TextMatrix(rCount, 7) = Val(.Text2.Text) & "," & .Txtgwpcode.Text
                    Else
                        .MSHFlexGrid1.TextMatrix(rCount, 7) = Val(.Text2.Text)
                    End If
                    .MSHFlexGrid1.TextMatrix(rCount, 8) = Val(.txtmonthgross.Text)
                    If .MSHFlexGrid1.Cols >= 10 Then
                        ' Marks rows entered while the form shows all parties (party code 0),
                        ' matching the partyLimit column of the query.
                        If Val(.Text2.Text) = 0 Then
                            .MSHFlexGrid1.TextMatrix(rCount, 9) = "All"
                        Else
                            .MSHFlexGrid1.TextMatrix(rCount, 9) = ""
                        End If
                    End If

                    .Label7.Text = Val(.Label7.Text) + 1

                    If (.MSHFlexGrid1.Rows > 1) Then .MSHFlexGrid1.FixedRows = 1


                    .Text3.Text = ""
                    .Text4.Text = ""
                    .Text5.Text = ""
                    .Text6.Text = ""
                    .Text7.Text = ""
                    .Text8.Text = ""
                    .txtmonthgross.Text = ""
                    .Txtgwpcode.Text = ""
                    .txtStype.Text = ""

                    ' The boxes are cleared so the next entry starts empty.
                    .txtStype.Focus()

                End If
            End If
        End With
        rCount = 0
        StrType = Nothing
        Exit Sub
1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Pulls the selected data row back into the input boxes for editing and deletes it from the
    ''' grid. Row 0 is the header, so nothing happens when it is selected.
    ''' </summary>
    Friend Sub Sk_RemovePartyCrdetailGridItem()
        On Error GoTo 1

        Dim RowCount, i As Integer
        Dim strpcode As String = String.Empty
        Dim strpcode1 As String = String.Empty
        Dim strpcode2 As String = String.Empty
        Dim pcodearr() As String

        With Sk_FrmPartyCreditdetail
            RowCount = .MSHFlexGrid1.Row
            If RowCount > 0 Then
                ' Val stops at the first comma, so "0,31" tests as 0. Those rows need a Yes
                ' answer, and the default button is No.
                If Val(.MSHFlexGrid1.TextMatrix(RowCount, 7)) = 0 Then
                    If MsgBox("This record belongs to All Party." & Chr(13) & "Are you sure ?", vbQuestion + vbYesNo + vbDefaultButton2) <> MsgBoxResult.Yes Then
                        Exit Sub
                    End If
                End If
                Sk_ResetPartyCreditInstantSave()
                strpcode1 = .MSHFlexGrid1.TextMatrix(RowCount, 7).Trim()
                ' Codes after the first go back to Txtgwpcode, so "25,31,40" becomes "31,40". Any
                ' entry equal to the first is dropped too, so "25,31,25" becomes "31". The first
                ' code is not restored, because adding rebuilds it from Text2.
                pcodearr = Split(strpcode1, ",")
                For i = LBound(pcodearr) To UBound(pcodearr)
                    strpcode = pcodearr(i)
                    If pcodearr(i) <> pcodearr(0) Then
                        If strpcode2 = "" Then
                            strpcode2 = strpcode
                        Else
                            strpcode2 = strpcode2 & "," & strpcode
                        End If
                    End If
                Next
                .Txtgwpcode.Text = strpcode2
                .txtStype.Text = .MSHFlexGrid1.TextMatrix(RowCount, 0)
                .Text3.Text = .MSHFlexGrid1.TextMatrix(RowCount, 1)
                .Text5.Text = .MSHFlexGrid1.TextMatrix(RowCount, 2)
                .Text6.Text = .MSHFlexGrid1.TextMatrix(RowCount, 3)
                .Text7.Text = .MSHFlexGrid1.TextMatrix(RowCount, 4)
                .Text8.Text = .MSHFlexGrid1.TextMatrix(RowCount, 5)
                .Text4.Text = .MSHFlexGrid1.TextMatrix(RowCount, 6)
                .txtmonthgross.Text = .MSHFlexGrid1.TextMatrix(RowCount, 8)
                .Label7.Text = Val(.Label7.Text) - 1
                ' The row is moved to the end and Rows is reduced by one, which removes it from
                ' the grid.
                .MSHFlexGrid1.RowPosition(RowCount) = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                .txtStype.Focus()
            End If
        End With
        i = 0
        RowCount = 0
        strpcode1 = Nothing
        pcodearr = Nothing
        strpcode = Nothing
        strpcode2 = Nothing
        Exit Sub
1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Turns one grid row back into one table row for targetPcode. n becomes stype, Llimit becomes
    ''' DailyMonthlyWise, and any value not set by the type's branch stays 0. For example, a GROUP
    ''' row with "MONTH WISE" in column 2 saves stype 2, DailyMonthlyWise 3 and credit limit 0.
    ''' Seriesno comes from column 6, locking days from column 4, bills for locking from column 5
    ''' and monthly gross from column 8.
    ''' </summary>
    Private Sub Sk_InsertPartyCreditDetailRow(ByVal targetPcode As Integer, ByVal typeName As String, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal rowIndex As Integer)
        Dim n, Llimit As Integer
        Dim Lcrlimit, Lqty, Lcrdays As Double

        typeName = typeName.Trim.ToUpper()

        If (typeName = "") Or (typeName = "SERIES") Then
            n = 1
            Lcrlimit = Val(P_Tgt.TextMatrix(rowIndex, 2))
            Lcrdays = Val(P_Tgt.TextMatrix(rowIndex, 3))
        ElseIf typeName = "GROUP" Then
            n = 2
            Select Case Trim(P_Tgt.TextMatrix(rowIndex, 2))
                Case "INV WISE"
                    Llimit = 1
                Case "DAY WISE"
                    Llimit = 2
                Case "MONTH WISE"
                    Llimit = 3
                Case "FINANCIAL YEAR WISE"
                    Llimit = 4
            End Select
        ElseIf typeName = "COMPANY" Then
            n = 3
            Lcrlimit = Val(P_Tgt.TextMatrix(rowIndex, 2))
            Lcrdays = Val(P_Tgt.TextMatrix(rowIndex, 3))
        ElseIf typeName = "PRODUCT" Then
            n = 4
            Lqty = Val(P_Tgt.TextMatrix(rowIndex, 2))
            ' PRODUCT has no "FINANCIAL YEAR WISE" case here, matching the query, which shows only
            ' three wise values for stype 4.
            Select Case Trim(P_Tgt.TextMatrix(rowIndex, 3))
                Case "INV WISE"
                    Llimit = 1
                Case "DAY WISE"
                    Llimit = 2
                Case "MONTH WISE"
                    Llimit = 3
            End Select
        ElseIf typeName = "GROSS" Then
            n = 5
            Select Case Trim(P_Tgt.TextMatrix(rowIndex, 1))
                Case "INV WISE"
                    Llimit = 1
                Case "DAY WISE"
                    Llimit = 2
                Case "MONTH WISE"
                    Llimit = 3
                Case "FINANCIAL YEAR WISE"
                    Llimit = 4
            End Select
        Else
            n = 1
            Lcrlimit = Val(P_Tgt.TextMatrix(rowIndex, 2))
            Lcrdays = Val(P_Tgt.TextMatrix(rowIndex, 3))
        End If

        Dim saveQ As String = "INSERT INTO Partycreditdetail (Pcode, monthlygross, Seriesno, Qty, DailyMonthlyWise, Creditlimit, Creditdays, Lockingdays, billsforlocking, stype) VALUES(" & targetPcode & "," & Val(P_Tgt.TextMatrix(rowIndex, 8)) & "," & Val(P_Tgt.TextMatrix(rowIndex, 6)) & "," & Lqty & "," & Llimit & "," & Lcrlimit & "," & Lcrdays & "," & Val(P_Tgt.TextMatrix(rowIndex, 4)) & "," & Val(P_Tgt.TextMatrix(rowIndex, 5)) & "," & n & ")"
        G_Con.Execute(saveQ)
    End Sub

    ''' <summary>
    ''' Checks each comma-separated code with Val. Target 25 with "25,31" returns True, "31,40"
    ''' returns False and "" returns False. Loaded all-party rows hold "0", so they match only when
    ''' the target is 0, which keeps a party's save from rewriting them.
    ''' </summary>
    Private Function Sk_RowBelongsToSaveTarget(ByVal saveTargetPcode As Integer, ByVal rowPcodeList As String) As Boolean
        rowPcodeList = Trim(rowPcodeList)
        If rowPcodeList = "" Then Return False

        Dim pcodearr() As String = Split(rowPcodeList, ",")
        Dim i As Integer
        For i = LBound(pcodearr) To UBound(pcodearr)
            If Val(pcodearr(i)) = saveTargetPcode Then
                Return True
            End If
        Next i

        Return False
    End Function

    ''' <summary>
    ''' Deletes the party's table rows and re-inserts every grid row whose column 7 list contains
    ''' that party. GROUP rows insert once per listed code, each with that code as Pcode. Other
    ''' types use the first code through Val. Only P_PCODE's rows are deleted first, so a GROUP list
    ''' "25,31" saved for 25 also adds rows for 31 next to that party's existing rows. An error
    ''' skips just the failing statement.
    ''' </summary>
    Private Function Sk_SavePartyCrdetailCore(ByRef P_PCODE As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo 1

        Dim i, j As Integer
        Dim deleteQ As String = String.Empty
        Dim rowTypeName As String = String.Empty
        Dim professionalcode As String = String.Empty
        Dim professionalcodes As String
        Dim pcodearr() As String

        deleteQ = "Delete * From Partycreditdetail Where Val(Pcode) = '" & Val(P_PCODE) & "'"
        G_Con.Execute(deleteQ)

        professionalcodes = ""
        If P_Tgt.Rows > 1 Then
            For i = 1 To P_Tgt.Rows - 1
                professionalcode = P_Tgt.TextMatrix(i, 7).Trim
                If Not Sk_RowBelongsToSaveTarget(Val(P_PCODE), professionalcode) Then
                    Continue For
                End If
                rowTypeName = P_Tgt.TextMatrix(i, 0).Trim.ToUpper()

                If rowTypeName = "GROUP" Then
                    professionalcodes = professionalcode
                    pcodearr = Split(professionalcodes, ",")
                    For j = LBound(pcodearr) To UBound(pcodearr)
                        Call Sk_InsertPartyCreditDetailRow(Val(pcodearr(j)), rowTypeName, P_Tgt, i)
                    Next j
                Else
                    Call Sk_InsertPartyCreditDetailRow(Val(professionalcode), rowTypeName, P_Tgt, i)
                End If
            Next i
        End If
        j = 0
        i = 0
        rowTypeName = Nothing
        professionalcode = Nothing
        professionalcodes = Nothing
        pcodearr = Nothing
        deleteQ = Nothing
        Exit Function
1:
        Resume Next
    End Function

    ''' <summary>
    ''' The main save path: it stores the grid, clears the instant-save flag and closes the form.
    ''' </summary>
    Friend Function Sk_AcceptPartyCrdetail(ByRef P_PCODE As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo 1

        Call Sk_SavePartyCrdetailCore(P_PCODE, P_Tgt)
        Call Sk_ResetPartyCreditInstantSave()
        Sk_FrmPartyCreditdetail.Close()
        Exit Function
1:
        Resume Next
    End Function

    ''' <summary>
    ''' Saves like Sk_AcceptPartyCrdetail but records the party code in the flag. The flag is set
    ''' only after the save runs, so Sk_ShouldSkipPartyCreditMainSave can report this party as
    ''' already saved. The form is also disposed.
    ''' </summary>
    Friend Function Sk_SavePartyCrdetailImmediate(ByRef P_PCODE As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo 1

        Call Sk_SavePartyCrdetailCore(P_PCODE, P_Tgt)

        SkPartyCreditInstantSaved = True
        SkPartyCreditInstantSavedPcode = Val(P_PCODE)

        Sk_FrmPartyCreditdetail.Close()
        Sk_FrmPartyCreditdetail.Dispose()
        Exit Function
1:
        Resume Next
    End Function

    ''' <summary>
    ''' Removes every PartyCreditdetail row for the party by opening the DELETE through a recordset.
    ''' A code of 0 removes the all-party rows, and errors are ignored.
    ''' </summary>
    Friend Function Sk_DeletePartyCrdetail(ByRef P_PCODE)
        On Error Resume Next

        Dim Rscredit As New ADODB.Recordset
        Dim deleteQ As String = String.Empty

        deleteQ = "Delete * From Partycreditdetail Where Val(Pcode) = '" & Val(P_PCODE) & "'"
        Rscredit.Open(deleteQ, G_Con, 2, 2)

        Rscredit = Nothing
        deleteQ = Nothing
    End Function

    ''' <summary>
    ''' Compares upper-cased type plus trimmed name from the input boxes against each data row's
    ''' column 0 and 1 built the same way. Input "series"/"Main" matches a row "SERIES"/"Main".
    ''' Names are compared case-sensitively, and the header row is skipped.
    ''' </summary>
    Public Function Sk_DuplicateSeries() As Boolean
        On Error Resume Next

        Dim i As Integer
        Dim strpcode As String = String.Empty
        Dim strpcode1 As String = String.Empty
        Dim dup_checkName_Blnm As Boolean = False
        With Sk_FrmPartyCreditdetail
            strpcode = .txtStype.Text.Trim.ToUpper() & .Text3.Text.Trim()

            For i = 1 To .MSHFlexGrid1.Rows - 1
                strpcode1 = .MSHFlexGrid1.TextMatrix(i, 0).Trim.ToUpper() & .MSHFlexGrid1.TextMatrix(i, 1).Trim()

                If strpcode = strpcode1 Then
                    dup_checkName_Blnm = True
                    Exit For
                End If
            Next i
        End With
        i = 0
        strpcode = Nothing
        strpcode1 = Nothing

        Return dup_checkName_Blnm
    End Function

End Module
