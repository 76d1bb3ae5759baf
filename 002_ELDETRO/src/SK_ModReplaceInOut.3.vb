' Sets up the replacement in/out form for a fresh entry. It rebuilds the headers of both detail
' grids, dates both entries today and fetches their next serial numbers. It then shows or hides
' controls from settings held in the database. Those settings come from the Godown column of the
' Parameter table read through an ADODB recordset, from two Rk flag functions that return 1 to
' switch a feature on, and from rows returned by GetParameter2DataTable that supply caption text
' for optional header fields. The prepare method calls both grid methods first, and all three
' methods run under On Error Resume Next, so a failing statement is skipped and the rest of the
' setup still runs.
Imports ADODB
Partial Module SK_ModReplaceInOut
    ''' <summary>
    ''' Grids are reset before anything else, so detail rows from an earlier entry are gone before
    ''' numbers and captions are filled in. Each configurable caption below follows one rule. A
    ''' matching parameter row whose FieldValue1 converts to 1 puts its FiledValue2 text into the
    ''' label. Any other value blanks the label. If no row matches, the label keeps the text it
    ''' already had.
    ''' </summary>
    Public Sub Sk_PrepareRplInOutForm(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        ' With errors skipped, a missing control, a failed query or a value that cannot be
        ' converted does not stop the form from opening; only the statement that failed is passed
        ' over.
        On Error Resume Next
        With SK_FrmReplaceInOut
            Call Sk_ResizeReplIndetailGrid(SK_FrmReplaceInOut)
            Call Sk_ResizeReplOutdetailGrid(SK_FrmReplaceInOut)
            ' Both dates must be set before the serial numbers below, because each number lookup
            ' is given the date text from its own box; changing this format changes what those
            ' lookups receive.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox6.Text = Format(Today, "dd/MM/yyyy")
            ' The replace-in number is taken from the Creditno column of Replacein, keyed by
            ' Creditdate, and the replace-out number from Invno of ReplaceOut, keyed by Invdate;
            ' each result is turned into a string for its text box.
            .Text1.Text = CStr(SK_NewMultiIntSNo("Creditno", "Replacein", pms.G_Con, .MaskEdBox1.Text, "Creditdate"))
            .Text37.Text = CStr(SK_NewMultiIntSNo("Invno", "ReplaceOut", pms.G_Con, .MaskEdBox6.Text, "Invdate"))
            ' Picture1 is the panel left showing when the form opens, and Picture3 starts hidden.
            .Picture3.Visible = False
            .Picture1.Visible = True


            Dim R As Recordset
            R = New ADODB.Recordset
            ' Parameter is read only for its Godown flag, and only the row the recordset sits on
            ' after opening, the first one returned, is examined.
            R.Open("Select * From Parameter", pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' Selecting tab 0 makes the form open on its first tab every time this method runs.
            .SSTab1.SelectTab(0)
            ' The six controls in each branch (two text boxes, two labels and two buttons) are
            ' hidden when Godown is False and shown for any other value, so both branches must
            ' list the same six controls.
            If R.Fields("Godown").Value = False Then
                .Text40.Visible = False
                .Text41.Visible = False
                .Label13.Visible = False
                .Label53.Visible = False
                .Command16.Visible = False
                .Command18.Visible = False
            Else
                .Text40.Visible = True
                .Text41.Visible = True
                .Label13.Visible = True
                .Label53.Visible = True
                .Command16.Visible = True
                .Command18.Visible = True
            End If
            ' The recordset is closed as soon as the flag has been read; the variable is only
            ' cleared at the end of the method.
            If R IsNot Nothing Then
                R.Close()
            End If

            ' Only a return of exactly 1 shows the twelve fixed quantity and rate controls; 0 or
            ' any other value hides all of them, so a control added to one branch must be added to
            ' the other.
            If RkCheckUseBalanceQty() = 1 Then
                .Label94.Visible = True
                .Label90.Visible = True
                .TxtFixQty.Visible = True
                .txtFixrate.Visible = True
                .Label88.Visible = True
                .Label89.Visible = True
                .Label92.Visible = True
                .Label93.Visible = True
                ._Label82_1.Visible = True
                .txtTfixqty.Visible = True
                .Label96.Visible = True
                .TxtTfixrate.Visible = True
            Else
                .Label94.Visible = False
                .Label90.Visible = False
                .TxtFixQty.Visible = False
                .txtFixrate.Visible = False
                .Label88.Visible = False
                .Label89.Visible = False
                .Label92.Visible = False
                .Label93.Visible = False
                ._Label82_1.Visible = False
                .txtTfixqty.Visible = False
                .Label96.Visible = False
                .TxtTfixrate.Visible = False
            End If

            ' When the company-supplier option returns 1, both check boxes start ticked and
            ' visible; otherwise they are unticked as well as hidden, so a hidden box is never
            ' left ticked.
            If RkCompaySupplierWiseRplInOut() = 1 Then
                .ChKCompSuppRplin.Checked = True
                .ChkCompSuppOut.Checked = True
                .ChKCompSuppRplin.Visible = True
                .ChkCompSuppOut.Visible = True

            Else
                .ChKCompSuppRplin.Checked = False
                .ChkCompSuppOut.Checked = False
                .ChKCompSuppRplin.Visible = False
                .ChkCompSuppOut.Visible = False
            End If

            ' Only the first returned row is used, even if the filter matches several. Example: a
            ' row with FieldValue1 "1" and FiledValue2 "LR Number" sets Label41 to "LR Number";
            ' "1.0" also passes because CDbl turns it into 1; "0" blanks the label; and no
            ' matching row leaves Label41 as it was.
            Dim rows() As DataRow = GetParameter2DataTable("FieldName1='LRNO' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label41.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label41.Text = ""
                    End If
                Else
                    .Label41.Text = ""
                End If
            End If
            ' The remaining replace-in captions repeat the same rule: TRANSPORT goes to Label43,
            ' LRDATE to Label42, NOOFCASES to Label45, PVTMARK to Label44, CLAIMDATE to Label46
            ' and REFNOANDDATE to Label47. The label numbers do not follow the field order, so go
            ' by the FieldName1 value when editing.
            rows = GetParameter2DataTable("FieldName1='TRANSPORT' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label43.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label43.Text = ""
                    End If
                Else
                    .Label43.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='LRDATE' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label42.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label42.Text = ""
                    End If
                Else
                    .Label42.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='NOOFCASES' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label45.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label45.Text = ""
                    End If
                Else
                    .Label45.Text = ""
                End If
            End If
            ' PVTMARK and CLAIMDATE are looked up only for the replace-in side; the replace-out
            ' side has challan number and challan date in their place.
            rows = GetParameter2DataTable("FieldName1='PVTMARK' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label44.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label44.Text = ""
                    End If
                Else
                    .Label44.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='CLAIMDATE' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label46.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label46.Text = ""
                    End If
                Else
                    .Label46.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='REFNOANDDATE' And FiledUsedName='Replacein'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label47.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label47.Text = ""
                    End If
                Else
                    .Label47.Text = ""
                End If
            End If
            '-----------
            rows = GetParameter2DataTable("FieldName1='LRNO' And FiledUsedName='Replaceout'", False, 0, False)
            ' The filter just above switches FiledUsedName to Replaceout, and the same rule fills
            ' the replace-out header: LRNO goes to Label51, TRANSPORT to Label38, LRDATE to
            ' Label39, NOOFCASES to Label28, CHALANNO to Label32 and CHALLANDATE to Label31.
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label51.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label51.Text = ""
                    End If
                Else
                    .Label51.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='TRANSPORT' And FiledUsedName='Replaceout'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label38.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label38.Text = ""
                    End If
                Else
                    .Label38.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='LRDATE' And FiledUsedName='Replaceout'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label39.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label39.Text = ""
                    End If
                Else
                    .Label39.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='NOOFCASES' And FiledUsedName='Replaceout'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label28.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label28.Text = ""
                    End If
                Else
                    .Label28.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='CHALANNO' And FiledUsedName='Replaceout'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label32.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label32.Text = ""
                    End If
                Else
                    .Label32.Text = ""
                End If
            End If
            rows = GetParameter2DataTable("FieldName1='CHALLANDATE' And FiledUsedName='Replaceout'", False, 0, False)
            If rows.Length > 0 Then
                If Not IsDBNull(rows(0).Item("FieldValue1").ToString) Then
                    If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                        .Label31.Text = rows(0).Item("FiledValue2").ToString
                    Else
                        .Label31.Text = ""
                    End If
                Else
                    .Label31.Text = ""
                End If
            End If

            ' Unlike the captions, this lookup does not filter on FiledUsedName, so one setting
            ' drives the additional-info buttons of both sides. When no row matches, both buttons
            ' are hidden rather than left in their earlier state.
            rows = GetParameter2DataTable("FieldName1='SHOWSALEOTHERINFO'", False, 0, False)
            If rows.Length > 0 Then
                If CDbl(rows(0).Item("FieldValue1").ToString) = 1 Then
                    .cmdAddlInfo.Visible = True
                    .CmdAdditionalInfo.Visible = True
                Else
                    .cmdAddlInfo.Visible = False
                    .CmdAdditionalInfo.Visible = False
                End If
            Else
                .cmdAddlInfo.Visible = False
                .CmdAdditionalInfo.Visible = False
            End If

            ' R was already closed above; this only drops the reference.
            R = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the replace-in detail grid as 25 columns with just a header row. Widths are in
    ''' twips. Alignment 1 is left-centre, 4 is centre-centre and 7 is right-centre, so money and
    ''' rate columns are right-aligned while Qty and Free are centred.
    ''' </summary>
    Public Sub Sk_ResizeReplIndetailGrid(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        On Error Resume Next
        With SK_FrmReplaceInOut
            ' Clear empties every cell, headers included, which is why each caption is written
            ' again below.
            .MSHFlexGrid1.Clear()
            ' The grid is given two rows here and cut back to one after the columns are set, which
            ' leaves row 0 as the header with no detail lines.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 25

            Dim i As Integer
            .MSHFlexGrid1.ColWidth(0) = 1600
            .MSHFlexGrid1.TextMatrix(0, 0) = "Status"
            .MSHFlexGrid1.ColAlignment(0) = 1
            ' Every header cell is left-centred through ColAlignmentFixed, whatever alignment the
            ' data cells beneath it use.
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.ColWidth(1) = 2500
            .MSHFlexGrid1.TextMatrix(0, 1) = "Description"
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.ColWidth(2) = 1500
            .MSHFlexGrid1.TextMatrix(0, 2) = "Batch No"
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            .MSHFlexGrid1.ColWidth(3) = 1050
            .MSHFlexGrid1.TextMatrix(0, 3) = "Exp Date"
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1

            .MSHFlexGrid1.ColWidth(4) = 1000
            .MSHFlexGrid1.TextMatrix(0, 4) = "M.R.P"
            .MSHFlexGrid1.ColAlignment(4) = 7
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1

            .MSHFlexGrid1.ColWidth(5) = 700
            .MSHFlexGrid1.TextMatrix(0, 5) = "Qty"
            .MSHFlexGrid1.ColAlignment(5) = 4
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1

            .MSHFlexGrid1.ColWidth(6) = 600
            .MSHFlexGrid1.TextMatrix(0, 6) = "Free"
            .MSHFlexGrid1.ColAlignment(6) = 4
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1

            .MSHFlexGrid1.ColWidth(7) = 1000
            .MSHFlexGrid1.TextMatrix(0, 7) = "Scheme"
            .MSHFlexGrid1.ColAlignment(7) = 1
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1

            .MSHFlexGrid1.ColWidth(8) = 900
            .MSHFlexGrid1.TextMatrix(0, 8) = "Cur Rate"
            .MSHFlexGrid1.ColAlignment(8) = 7
            .MSHFlexGrid1.ColAlignmentFixed(8) = 1

            .MSHFlexGrid1.ColWidth(9) = 1000
            .MSHFlexGrid1.TextMatrix(0, 9) = "Amount"
            .MSHFlexGrid1.ColAlignment(9) = 7
            .MSHFlexGrid1.ColAlignmentFixed(9) = 1

            .MSHFlexGrid1.ColWidth(10) = 1000
            .MSHFlexGrid1.TextMatrix(0, 10) = "Inv Rate"
            .MSHFlexGrid1.ColAlignment(10) = 7
            .MSHFlexGrid1.ColAlignmentFixed(10) = 1

            .MSHFlexGrid1.ColWidth(11) = 800
            .MSHFlexGrid1.TextMatrix(0, 11) = "Dis%"
            .MSHFlexGrid1.ColAlignment(11) = 7
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1

            .MSHFlexGrid1.ColWidth(12) = 1000
            .MSHFlexGrid1.TextMatrix(0, 12) = "Discount"
            .MSHFlexGrid1.ColAlignment(12) = 7
            .MSHFlexGrid1.ColAlignmentFixed(12) = 1

            .MSHFlexGrid1.ColWidth(13) = 1000
            .MSHFlexGrid1.TextMatrix(0, 13) = "Tax Plan"
            .MSHFlexGrid1.ColAlignment(13) = 1
            .MSHFlexGrid1.ColAlignmentFixed(13) = 1

            .MSHFlexGrid1.ColWidth(14) = 1000
            .MSHFlexGrid1.TextMatrix(0, 14) = "Tax Amt"
            .MSHFlexGrid1.ColAlignment(14) = 7
            .MSHFlexGrid1.ColAlignmentFixed(14) = 1

            .MSHFlexGrid1.ColWidth(15) = 2000
            .MSHFlexGrid1.TextMatrix(0, 15) = "Batch to Print"
            .MSHFlexGrid1.ColAlignment(15) = 1
            .MSHFlexGrid1.ColAlignmentFixed(15) = 1

            .MSHFlexGrid1.ColWidth(16) = 2000
            .MSHFlexGrid1.TextMatrix(0, 16) = "Godown"
            .MSHFlexGrid1.ColAlignment(16) = 1
            .MSHFlexGrid1.ColAlignmentFixed(16) = 1

            ' A width of 1 makes columns 17 to 21 practically invisible while they still exist as
            ' cells that can hold per-row values.
            .MSHFlexGrid1.ColWidth(17) = 1
            .MSHFlexGrid1.TextMatrix(0, 17) = "Pno1"
            .MSHFlexGrid1.ColAlignment(17) = 1
            .MSHFlexGrid1.ColAlignmentFixed(17) = 1

            .MSHFlexGrid1.ColWidth(18) = 1
            .MSHFlexGrid1.TextMatrix(0, 18) = "Netrate"
            .MSHFlexGrid1.ColAlignment(18) = 1
            .MSHFlexGrid1.ColAlignmentFixed(18) = 1

            .MSHFlexGrid1.ColWidth(19) = 1
            .MSHFlexGrid1.TextMatrix(0, 19) = "TradeRate"
            .MSHFlexGrid1.ColAlignment(19) = 1
            .MSHFlexGrid1.ColAlignmentFixed(19) = 1

            .MSHFlexGrid1.ColWidth(20) = 1
            .MSHFlexGrid1.TextMatrix(0, 20) = "InstRate"
            .MSHFlexGrid1.ColAlignment(20) = 1
            .MSHFlexGrid1.ColAlignmentFixed(20) = 1

            .MSHFlexGrid1.ColWidth(21) = 1
            .MSHFlexGrid1.TextMatrix(0, 21) = "PurRate"
            .MSHFlexGrid1.ColAlignment(21) = 1
            .MSHFlexGrid1.ColAlignmentFixed(21) = 1

            .MSHFlexGrid1.ColWidth(22) = 1200
            .MSHFlexGrid1.TextMatrix(0, 22) = "Packing"
            .MSHFlexGrid1.ColAlignment(22) = 1
            .MSHFlexGrid1.ColAlignmentFixed(22) = 1

            .MSHFlexGrid1.ColWidth(23) = 1200
            .MSHFlexGrid1.TextMatrix(0, 23) = "ProdDetail"
            .MSHFlexGrid1.ColAlignment(23) = 1
            .MSHFlexGrid1.ColAlignmentFixed(23) = 1

            ' Ppos is given no width here, so it keeps whatever width the grid already has for
            ' that column.
            .MSHFlexGrid1.TextMatrix(0, 24) = "Ppos"
            .MSHFlexGrid1.ColAlignment(24) = 1
            .MSHFlexGrid1.ColAlignmentFixed(24) = 1

            ' Rows drops from 2 to 1, so only the header row is left; adding a detail line means
            ' raising Rows again.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            ' CellBackColor and CellForeColor act on the current cell, so Row and Col are moved
            ' onto each header cell in turn and given the fixed-row colours, one pass for each of
            ' the 25 columns.
            For i = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = i
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
            i = 0
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the replace-out detail grid the same way, with 22 columns and no Status column.
    ''' Description is therefore column 0 here but column 1 in the replace-in grid, and code that
    ''' reads cells must use each grid's own indexes. Qty and Free are right-aligned here, where the
    ''' other grid centres them, and M.R.P is left-aligned.
    ''' </summary>
    Public Sub Sk_ResizeReplOutdetailGrid(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        ' As in the other grid method, a property that fails to set is skipped without notice and
        ' the rest of the layout still runs.
        On Error Resume Next
        Dim i As Integer
        With SK_FrmReplaceInOut
            .MSHFlexGrid2.Clear()
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 22

            .MSHFlexGrid2.ColWidth(0) = 2500
            .MSHFlexGrid2.TextMatrix(0, 0) = "Description"
            .MSHFlexGrid2.ColAlignment(0) = 1
            .MSHFlexGrid2.ColAlignmentFixed(0) = 1

            .MSHFlexGrid2.ColWidth(1) = 1600
            .MSHFlexGrid2.TextMatrix(0, 1) = "Batch No"
            .MSHFlexGrid2.ColAlignment(1) = 1
            .MSHFlexGrid2.ColAlignmentFixed(1) = 1

            .MSHFlexGrid2.ColWidth(2) = 1050
            .MSHFlexGrid2.TextMatrix(0, 2) = "Exp Date"
            .MSHFlexGrid2.ColAlignment(2) = 1
            .MSHFlexGrid2.ColAlignmentFixed(2) = 1

            .MSHFlexGrid2.ColWidth(3) = 1000
            .MSHFlexGrid2.TextMatrix(0, 3) = "M.R.P"
            .MSHFlexGrid2.ColAlignment(3) = 1
            .MSHFlexGrid2.ColAlignmentFixed(3) = 1

            .MSHFlexGrid2.ColWidth(4) = 700
            .MSHFlexGrid2.TextMatrix(0, 4) = "Qty"
            .MSHFlexGrid2.ColAlignment(4) = 7
            .MSHFlexGrid2.ColAlignmentFixed(4) = 1

            .MSHFlexGrid2.ColWidth(5) = 600
            .MSHFlexGrid2.TextMatrix(0, 5) = "Free"
            .MSHFlexGrid2.ColAlignment(5) = 7
            .MSHFlexGrid2.ColAlignmentFixed(5) = 1

            .MSHFlexGrid2.ColWidth(6) = 1000
            .MSHFlexGrid2.TextMatrix(0, 6) = "Scheme"
            .MSHFlexGrid2.ColAlignment(6) = 1
            .MSHFlexGrid2.ColAlignmentFixed(6) = 1

            .MSHFlexGrid2.ColWidth(7) = 1000
            .MSHFlexGrid2.TextMatrix(0, 7) = "Rate"
            .MSHFlexGrid2.ColAlignment(7) = 7
            .MSHFlexGrid2.ColAlignmentFixed(7) = 1

            .MSHFlexGrid2.ColWidth(8) = 1000
            .MSHFlexGrid2.TextMatrix(0, 8) = "Amount"
            .MSHFlexGrid2.ColAlignment(8) = 7
            .MSHFlexGrid2.ColAlignmentFixed(8) = 1

            .MSHFlexGrid2.ColWidth(9) = 1200
            .MSHFlexGrid2.TextMatrix(0, 9) = "Actual Rate"
            .MSHFlexGrid2.ColAlignment(9) = 7
            .MSHFlexGrid2.ColAlignmentFixed(9) = 1

            .MSHFlexGrid2.ColWidth(10) = 700
            .MSHFlexGrid2.TextMatrix(0, 10) = "Dis%"
            .MSHFlexGrid2.ColAlignment(10) = 7
            .MSHFlexGrid2.ColAlignmentFixed(10) = 1

            .MSHFlexGrid2.ColWidth(11) = 1000
            .MSHFlexGrid2.TextMatrix(0, 11) = "Discount"
            .MSHFlexGrid2.ColAlignment(11) = 7
            .MSHFlexGrid2.ColAlignmentFixed(11) = 1

            .MSHFlexGrid2.ColWidth(12) = 1000
            .MSHFlexGrid2.TextMatrix(0, 12) = "Tax Plan"
            .MSHFlexGrid2.ColAlignment(12) = 1
            .MSHFlexGrid2.ColAlignmentFixed(12) = 1

            .MSHFlexGrid2.ColWidth(13) = 1000
            .MSHFlexGrid2.TextMatrix(0, 13) = "Tax Amt"
            .MSHFlexGrid2.ColAlignment(13) = 7
            .MSHFlexGrid2.ColAlignmentFixed(13) = 1

            .MSHFlexGrid2.ColWidth(14) = 2000
            .MSHFlexGrid2.TextMatrix(0, 14) = "Batch to Print"
            .MSHFlexGrid2.ColAlignment(14) = 1
            .MSHFlexGrid2.ColAlignmentFixed(14) = 1

            .MSHFlexGrid2.ColWidth(15) = 2000
            .MSHFlexGrid2.TextMatrix(0, 15) = "Godown"
            .MSHFlexGrid2.ColAlignment(15) = 1
            .MSHFlexGrid2.ColAlignmentFixed(15) = 1

            ' Pno1 is the only near-hidden column in this grid; the four rate columns hidden in
            ' the replace-in grid are not present here.
            .MSHFlexGrid2.ColWidth(16) = 1
            .MSHFlexGrid2.TextMatrix(0, 16) = "Pno1"
            .MSHFlexGrid2.ColAlignment(16) = 1
            .MSHFlexGrid2.ColAlignmentFixed(16) = 1

            .MSHFlexGrid2.ColWidth(17) = 1200
            .MSHFlexGrid2.TextMatrix(0, 17) = "Packing"
            .MSHFlexGrid2.ColAlignment(17) = 1
            .MSHFlexGrid2.ColAlignmentFixed(17) = 1

            .MSHFlexGrid2.ColWidth(18) = 1000
            ' FixQty and FixRate columns exist only in this grid; the replace-in grid has no
            ' matching columns.
            .MSHFlexGrid2.TextMatrix(0, 18) = "FixQty"
            .MSHFlexGrid2.ColAlignment(18) = 1
            .MSHFlexGrid2.ColAlignmentFixed(18) = 1

            .MSHFlexGrid2.ColWidth(19) = 1000
            .MSHFlexGrid2.TextMatrix(0, 19) = "FixRate"
            .MSHFlexGrid2.ColAlignment(19) = 1
            .MSHFlexGrid2.ColAlignmentFixed(19) = 1

            .MSHFlexGrid2.ColWidth(20) = 1000
            .MSHFlexGrid2.TextMatrix(0, 20) = "ProdDetail"
            .MSHFlexGrid2.ColAlignment(20) = 1
            .MSHFlexGrid2.ColAlignmentFixed(20) = 1

            ' Ppos is given a visible width of 500 in this grid, unlike the replace-in grid, where
            ' its width is left unset.
            .MSHFlexGrid2.ColWidth(21) = 500
            .MSHFlexGrid2.TextMatrix(0, 21) = "Ppos"
            .MSHFlexGrid2.ColAlignment(21) = 1
            .MSHFlexGrid2.ColAlignmentFixed(21) = 1

            ' Cutting Rows back to 1 leaves only the header; the loop then paints each of the 22
            ' header cells with the fixed-row colours by moving the current cell onto it.
            .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1
            For i = 0 To .MSHFlexGrid2.Cols - 1
                .MSHFlexGrid2.Row = 0
                .MSHFlexGrid2.Col = i
                .MSHFlexGrid2.CellBackColor = .MSHFlexGrid2.BackColorFixed
                .MSHFlexGrid2.CellForeColor = .MSHFlexGrid2.ForeColorFixed
            Next
        End With
        i = 0
    End Sub
End Module
