''' <summary>
''' Runs a commission entry form. Each record has a header (serial number, dates and a link to a
''' doctor, party, salesman or account group) and a grid of detail lines keyed by product level,
''' party, group, company and product, with a percentage, an amount range and a quantity range.
''' Lines are validated and appended to MSHFlexGrid1, can be pulled back into the entry boxes, and
''' are saved by deleting and rewriting every Commissiondetail row for the serial before the
''' Commission header is written. Loading a serial rebuilds the grid and switches Command2 between
''' Accept and Modify; the save routine reads that caption to decide whether to issue the next
''' serial. MSHFlexGrid2 lists stored serials, and four functions test a proposed period against
''' stored periods for the same doctor, party, salesman or account group. Every routine shares state
''' through SK_FrmPrdComission and G_Con and traps errors with Resume Next.
''' </summary>
Module Sk_ModPrdComission
    ''' <summary>
    ''' Sets up a blank entry. It fills in today's date, asks SK_NewMultiIntSNo for a serial on the
    ''' Commission table's Sno and Sdate columns, lays out the detail grid and shows the doctor
    ''' controls. It then copies the financial year bounds from company into MaskEdBox4 and
    ''' MaskEdBox5. Those two boxes later stand in for a blank From or To date, both when saving and
    ''' when checking for overlapping periods.
    ''' </summary>
    Public Sub Sk_PrepareCommissionform()
        ' Any runtime error jumps to ErrHandler, which resumes at the statement after the one that
        ' failed, so the routine keeps going to its end instead of stopping.
        On Error GoTo ErrHandler
        Dim Ssql As String = String.Empty
        Dim Rs_company As ADODB.Recordset
        With SK_FrmPrdComission
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            ' The date is set first because its text is passed to SK_NewMultiIntSNo along with the
            ' Sdate column name.
            .Text1.Text = SK_NewMultiIntSNo("Sno", "Commission", G_Con, .MaskEdBox1.Text, "Sdate")
            ' The Sk layout is applied here, but JK_ResizeCommissionForm at the end of this
            ' routine lays the grid out again with the JK widths. After preparation, column 0
            ' (Prod Level) is therefore left at width 1.
            Sk_ResizeCommisindetailGrid()
            ' SK_DocSelection sets True on every path through its body, so this branch shows the
            ' doctor name box and its label.
            If SK_DocSelection() = True Then
                .Text10.Visible = True
                .Label13.Visible = True
            Else
                .Text10.Visible = False
                .Label13.Visible = False
            End If
            Rs_company = New ADODB.Recordset
            Ssql = "Select * From company"
            ' Only the current row of company is read, so with several rows the first one returned
            ' supplies the year bounds.
            Rs_company.Open(Ssql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' A null year bound gives empty text instead of a formatted day-first date.
            If Not IsDBNull(Rs_company.Fields("YearFrom").Value) Then
                .MaskEdBox4.Text = Format(Rs_company.Fields("YearFrom").Value, "dd/MM/yyyy")
            Else
                .MaskEdBox4.Text = ""
            End If

            If Not IsDBNull(Rs_company.Fields("YearTo").Value) Then
                .MaskEdBox5.Text = Format(CDate(Rs_company.Fields("YearTo").Value), "dd/MM/yyyy")
            Else
                .MaskEdBox5.Text = ""
            End If
            If Rs_company IsNot Nothing Then Rs_company.Close()
            JK_ResizeCommissionForm()
        End With
        Rs_company = Nothing
        Ssql = Nothing
        Exit Sub
ErrHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens a static recordset of ProdLevel4 names (aliased B, ordered by Sname) and then applies
    ''' the JK grid layout. Sk_PrepareCommissionform calls this as its last layout step.
    ''' </summary>
    Public Sub JK_ResizeCommissionForm()
        On Error GoTo ErrHandler
        Dim Ssql As String = String.Empty
        Dim Rs_company As ADODB.Recordset
        With SK_FrmPrdComission
            Rs_company = New ADODB.Recordset
            Ssql = "Select Sname  As B From ProdLevel4 Order By Sname"
            Rs_company.Open(Ssql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            JK_ResizeCommisindetailGrid()
        End With
        Ssql = Nothing
        Rs_company = Nothing
        Exit Sub
ErrHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Resets MSHFlexGrid1 to a single header row with 16 columns. Columns 0 and 6 to 10 get width
    ''' 1, so they carry the level name and the group, company, product, party and level codes
    ''' without showing them. Columns 1 to 5 and 11 to 15 are visible. It differs from
    ''' Sk_ResizeCommisindetailGrid mainly in widths, most visibly the hidden column 0.
    ''' </summary>
    Public Sub JK_ResizeCommisindetailGrid()
        On Error GoTo ErrHandler
        Dim I As Integer
        With SK_FrmPrdComission
            ' Setting Rows to 0 removes every old entry. Two rows are then created so that one
            ' header row can be fixed while a normal row still exists. The spare row is dropped
            ' once the headers are written.
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 16
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            .MSHFlexGrid1.TextMatrix(0, 0) = "Prod Level"
            .MSHFlexGrid1.ColWidth(0) = 1
            ' On the flex grid's alignment scale, 1 is left-centre and 7 is right-centre, so names
            ' sit left and the percentage and amount columns sit right.
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 1) = "Party Name"
            .MSHFlexGrid1.ColWidth(1) = 3000
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1
            .MSHFlexGrid1.TextMatrix(0, 2) = "Group Name"
            .MSHFlexGrid1.ColWidth(2) = 2000
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 3) = "Company Name"
            .MSHFlexGrid1.ColWidth(3) = 2050
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1
            .MSHFlexGrid1.TextMatrix(0, 4) = "Product Name"
            .MSHFlexGrid1.ColWidth(4) = 2600
            .MSHFlexGrid1.ColAlignment(4) = 1
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1
            .MSHFlexGrid1.TextMatrix(0, 5) = "Comm%"
            .MSHFlexGrid1.ColWidth(5) = 850
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1
            .MSHFlexGrid1.TextMatrix(0, 6) = "gno"
            .MSHFlexGrid1.ColWidth(6) = 1
            .MSHFlexGrid1.TextMatrix(0, 7) = "Company"
            .MSHFlexGrid1.ColWidth(7) = 1
            .MSHFlexGrid1.TextMatrix(0, 8) = "Pno1"
            .MSHFlexGrid1.ColWidth(8) = 1
            .MSHFlexGrid1.TextMatrix(0, 9) = "Pcode"
            .MSHFlexGrid1.ColWidth(9) = 1
            .MSHFlexGrid1.TextMatrix(0, 10) = "ProdLevel4"
            .MSHFlexGrid1.ColWidth(10) = 1
            .MSHFlexGrid1.TextMatrix(0, 11) = "From Amt"
            .MSHFlexGrid1.ColWidth(11) = 950
            .MSHFlexGrid1.ColAlignment(11) = 7
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1
            .MSHFlexGrid1.TextMatrix(0, 12) = "To Amt"
            .MSHFlexGrid1.ColWidth(12) = 950
            .MSHFlexGrid1.ColAlignment(12) = 7
            .MSHFlexGrid1.ColAlignmentFixed(12) = 1
            .MSHFlexGrid1.TextMatrix(0, 13) = "Comm.PerQty"
            .MSHFlexGrid1.ColWidth(13) = 1400
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 14) = "From Qty"
            .MSHFlexGrid1.ColWidth(14) = 950
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 15) = "To Qty"
            .MSHFlexGrid1.ColWidth(15) = 950
            .MSHFlexGrid1.ColAlignment(0) = 1
            ' Takes the grid from 2 rows to 1, leaving only the header. An empty grid therefore
            ' has Rows = 1, and every appended line starts at index 1. The fill, save and
            ' duplicate routines all loop from 1 to Rows − 1 on that basis.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            ' CellBackColor and CellForeColor act only on the current cell, so each header cell is
            ' selected in turn before the fixed colours are copied onto it.
            For I = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = I
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With
        I = 0
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Builds the same 16-column grid as the JK layout, but column 0 (Prod Level) is visible at
    ''' 1500 and the name columns are narrower. Sk_GetCommissionsno uses this layout unless Text22
    ''' reads 'NO'.
    ''' </summary>
    Public Sub Sk_ResizeCommisindetailGrid()
        On Error GoTo ErrHandler
        Dim I As Integer
        With SK_FrmPrdComission
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 16
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            .MSHFlexGrid1.TextMatrix(0, 0) = "Prod Level"
            .MSHFlexGrid1.ColWidth(0) = 1500
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 1) = "Party Name"
            .MSHFlexGrid1.ColWidth(1) = 2550
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1
            .MSHFlexGrid1.TextMatrix(0, 2) = "Group Name"
            .MSHFlexGrid1.ColWidth(2) = 1800
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 3) = "Company Name"
            .MSHFlexGrid1.ColWidth(3) = 1900
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1
            .MSHFlexGrid1.TextMatrix(0, 4) = "Product Name"
            .MSHFlexGrid1.ColWidth(4) = 2200
            .MSHFlexGrid1.ColAlignment(4) = 1
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1
            .MSHFlexGrid1.TextMatrix(0, 5) = "Comm%"
            .MSHFlexGrid1.ColWidth(5) = 850
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1
            .MSHFlexGrid1.TextMatrix(0, 6) = "gno"
            .MSHFlexGrid1.ColWidth(6) = 1
            .MSHFlexGrid1.TextMatrix(0, 7) = "Company"
            .MSHFlexGrid1.ColWidth(7) = 1
            .MSHFlexGrid1.TextMatrix(0, 8) = "Pno1"
            .MSHFlexGrid1.ColWidth(8) = 1
            .MSHFlexGrid1.TextMatrix(0, 9) = "Pcode"
            .MSHFlexGrid1.ColWidth(9) = 1
            .MSHFlexGrid1.TextMatrix(0, 10) = "ProdLevel4"
            .MSHFlexGrid1.ColWidth(10) = 1
            .MSHFlexGrid1.TextMatrix(0, 11) = "From Amt"
            .MSHFlexGrid1.ColWidth(11) = 950
            .MSHFlexGrid1.ColAlignment(11) = 7
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1
            .MSHFlexGrid1.TextMatrix(0, 12) = "To Amt"
            .MSHFlexGrid1.ColWidth(12) = 950
            .MSHFlexGrid1.ColAlignment(12) = 7
            .MSHFlexGrid1.TextMatrix(0, 13) = "Comm PerQty"
            .MSHFlexGrid1.ColWidth(13) = 1400
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 14) = "From Qty"
            .MSHFlexGrid1.ColWidth(14) = 950
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 15) = "To Qty"
            .MSHFlexGrid1.ColWidth(15) = 950
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(15) = 1
            ' Removes the spare row so the grid again holds only its header and new lines start at
            ' index 1.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            For I = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = I
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With
        I = 0
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Validates the entry boxes and, if every check passes, appends one line to MSHFlexGrid1. The
    ''' line has visible names in columns 0 to 5, hidden codes in 6 to 10, and the ranges in 11 to
    ''' 15. The boxes are then cleared for the next line. Nothing is written to the database here;
    ''' Sk_AcceptcommissionSno saves the grid.
    ''' </summary>
    Public Sub Sk_FillCommissiondetailgrid()
        On Error GoTo ErrHandler
        Dim I As Integer
        With SK_FrmPrdComission
            ' The ElseIf chain stops at the first failed check, shows one message and focuses the
            ' related box. A line is added only when no check fails.
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf .Text1.Text = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Serial Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()

            ElseIf Sk_DocPartySman() = False Then
                MsgBox("Please Enter Doctor Or Party Or Salesman ???", MsgBoxStyle.Information)
                .Text10.Focus()
            ElseIf Sk_DuplicateComGroup() And (.Text20.Text.Trim = "") Then
                MsgBox("Duplicate Group Not Allowed ???", MsgBoxStyle.Information)
                .Text13.Focus()
            ElseIf Sk_DuplicateComParty() And (.Text20.Text.Trim = "") Then
                MsgBox("Duplicate Party Not Allowed ???", MsgBoxStyle.Information)
                .Text19.Focus()
            ElseIf Sk_DuplicateComProduct() And (.Text20.Text.Trim = "") Then
                MsgBox("Duplicate Product Not Allowed ???", MsgBoxStyle.Information)
                .Text15.Focus()
            ElseIf JK_DuplicateProdLevel() = 1 Then
                MsgBox("Duplicate Product Not Allowed ???", MsgBoxStyle.Information)
                .Text20.Focus()
            ElseIf .Text2.Text = "" Then
                MsgBox("Please Enter Commission % ???", MsgBoxStyle.Information)
                .Text2.Focus()
            ElseIf Val(.Text2.Text) = 0 Then
                MsgBox("Commission% Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text2.Focus()
            Else
                ' The new line's index is the current row count. With only the header, Rows = 1,
                ' so the first line lands in row 1 and Rows becomes 2.
                I = .MSHFlexGrid1.Rows
                .MSHFlexGrid1.Rows = I + 1
                .MSHFlexGrid1.TextMatrix(I, 0) = .Text20.Text
                .MSHFlexGrid1.TextMatrix(I, 1) = .Text19.Text
                .MSHFlexGrid1.TextMatrix(I, 2) = .Text13.Text
                .MSHFlexGrid1.TextMatrix(I, 3) = .Text14.Text
                .MSHFlexGrid1.TextMatrix(I, 4) = .Text15.Text
                ' The percentage is shown with two decimals, so '7.5' becomes '7.50'. Column 6
                ' repeats the group text from Text13. Columns 7 to 12 receive Val of their boxes,
                ' so a blank code or amount is stored as 0.
                .MSHFlexGrid1.TextMatrix(I, 5) = Format(Val(.Text2.Text), "########0.00")
                .MSHFlexGrid1.TextMatrix(I, 6) = .Text13.Text
                .MSHFlexGrid1.TextMatrix(I, 7) = Val(.Text8.Text)
                .MSHFlexGrid1.TextMatrix(I, 8) = Val(.Text9.Text)
                .MSHFlexGrid1.TextMatrix(I, 9) = Val(.Text18.Text)
                .MSHFlexGrid1.TextMatrix(I, 10) = Val(.Text21.Text)
                .MSHFlexGrid1.TextMatrix(I, 11) = Val(.txtfromamt.Text)
                .MSHFlexGrid1.TextMatrix(I, 12) = Val(.txttoAmt.Text)
                ' The per-quantity commission keeps three decimals ('2' becomes '2.000'); the
                ' quantity range keeps two.
                .MSHFlexGrid1.TextMatrix(I, 13) = Format(Val(.txtCommperQty.Text), "########0.000")
                .MSHFlexGrid1.TextMatrix(I, 14) = Format(Val(.txtfrmqty.Text), "########0.00")
                .MSHFlexGrid1.TextMatrix(I, 15) = Format(Val(.txtToqty.Text), "########0.00")


                ' Keeps one header row fixed now that the grid has more than one row.
                If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
                ' Focus moves through these boxes in order, so the last enabled one keeps it:
                ' Text20 if it is enabled, otherwise Text19, Text13, Text14 and finally Text15.
                If .Text15.Enabled = True Then .Text15.Focus()
                If .Text14.Enabled = True Then .Text14.Focus()
                If .Text13.Enabled = True Then .Text13.Focus()
                If .Text19.Enabled = True Then .Text19.Focus()
                If .Text20.Enabled = True Then .Text20.Focus()
                ' Only the line-entry boxes are cleared. The header name boxes (Text10 to Text12
                ' and Text24) keep their values for the next line.
                .Text13.Text = ""
                .Text14.Text = ""
                .Text15.Text = ""
                .Text7.Text = ""
                .Text8.Text = ""
                .Text9.Text = ""
                .Text2.Text = ""
                .Text19.Text = ""
                .Text18.Text = ""
                .Text20.Text = ""
                .txttoAmt.Text = ""
                .txtfromamt.Text = ""
                .txtCommperQty.Text = ""
                .txtfrmqty.Text = ""
                .txtToqty.Text = ""
            End If

        End With
        I = 0
        Exit Sub
ErrHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True when any of the four header name boxes (doctor Text10, party Text11, salesman
    ''' Text12, account group Text24) has text after trimming. A header needs one of these before a
    ''' line can be added or the record saved.
    ''' </summary>
    Public Function Sk_DocPartySman() As Boolean
        On Error GoTo ErrHandler
        With SK_FrmPrdComission
            Sk_DocPartySman = False
            If .Text10.Text.Trim <> "" Then
                Sk_DocPartySman = True
            ElseIf .Text11.Text.Trim <> "" Then
                Sk_DocPartySman = True
            ElseIf .Text12.Text.Trim <> "" Then
                Sk_DocPartySman = True
            ElseIf .Text24.Text.Trim <> "" Then
                Sk_DocPartySman = True
            End If
        End With
        Exit Function
ErrHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True when group, company or product (Text13 to Text15) has text. Spaces alone count
    ''' as empty because each value is trimmed.
    ''' </summary>
    Public Function Sk_GrpCompProduct() As Boolean
        On Error GoTo ErrHandler
        With SK_FrmPrdComission
            Sk_GrpCompProduct = False
            If .Text13.Text.Trim <> "" Then
                Sk_GrpCompProduct = True
            ElseIf .Text14.Text.Trim <> "" Then
                Sk_GrpCompProduct = True
            ElseIf .Text15.Text.Trim <> "" Then
                Sk_GrpCompProduct = True
            End If
        End With
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Moves the selected grid line back into the entry boxes for editing. It then removes the line
    ''' by shifting every later line up one place and dropping the last row. Row 0 is the header, so
    ''' nothing happens unless a data line is selected.
    ''' </summary>
    Public Sub SK_RemoveCommissiondetailgridItem()
        On Error GoTo ErrHandler
        Dim TotalRecord As Integer
        Dim R As Integer

        With SK_FrmPrdComission
            R = .MSHFlexGrid1.Row
            If R > 0 Then
                .Text20.Text = .MSHFlexGrid1.TextMatrix(R, 0)
                .Text19.Text = .MSHFlexGrid1.TextMatrix(R, 1)

                .Text13.Text = .MSHFlexGrid1.TextMatrix(R, 2)
                .Text14.Text = .MSHFlexGrid1.TextMatrix(R, 3)
                .Text15.Text = .MSHFlexGrid1.TextMatrix(R, 4)
                .Text2.Text = .MSHFlexGrid1.TextMatrix(R, 5)
                ' Text13 is written twice, first from column 2 and then from column 6. Both
                ' columns hold the same value as written by the fill and load routines.
                .Text13.Text = .MSHFlexGrid1.TextMatrix(R, 6)
                .Text8.Text = .MSHFlexGrid1.TextMatrix(R, 7)
                .Text9.Text = .MSHFlexGrid1.TextMatrix(R, 8)
                .Text18.Text = .MSHFlexGrid1.TextMatrix(R, 9)
                .Text21.Text = .MSHFlexGrid1.TextMatrix(R, 10)
                .txtfromamt.Text = .MSHFlexGrid1.TextMatrix(R, 11)
                .txttoAmt.Text = .MSHFlexGrid1.TextMatrix(R, 12)
                .txtCommperQty.Text = .MSHFlexGrid1.TextMatrix(R, 13)
                .txtfrmqty.Text = .MSHFlexGrid1.TextMatrix(R, 14)
                .txtToqty.Text = .MSHFlexGrid1.TextMatrix(R, 15)
                ' Worked example: with Rows = 5 (header plus 4 lines) and R = 2, row 3 is copied
                ' into row 2 and row 4 into row 3. The loop stops when R reaches 4, and Rows drops
                ' to 4, discarding the now-duplicated last row. When the last row itself is
                ' selected, the loop body never runs.
                Do Until R = .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.TextMatrix(R, 0) = .MSHFlexGrid1.TextMatrix(R + 1, 0)
                    .MSHFlexGrid1.TextMatrix(R, 1) = .MSHFlexGrid1.TextMatrix(R + 1, 1)
                    .MSHFlexGrid1.TextMatrix(R, 2) = .MSHFlexGrid1.TextMatrix(R + 1, 2)
                    .MSHFlexGrid1.TextMatrix(R, 3) = .MSHFlexGrid1.TextMatrix(R + 1, 3)
                    .MSHFlexGrid1.TextMatrix(R, 4) = .MSHFlexGrid1.TextMatrix(R + 1, 4)
                    .MSHFlexGrid1.TextMatrix(R, 5) = .MSHFlexGrid1.TextMatrix(R + 1, 5)
                    .MSHFlexGrid1.TextMatrix(R, 6) = .MSHFlexGrid1.TextMatrix(R + 1, 6)
                    .MSHFlexGrid1.TextMatrix(R, 7) = .MSHFlexGrid1.TextMatrix(R + 1, 7)
                    .MSHFlexGrid1.TextMatrix(R, 8) = .MSHFlexGrid1.TextMatrix(R + 1, 8)
                    .MSHFlexGrid1.TextMatrix(R, 9) = .MSHFlexGrid1.TextMatrix(R + 1, 9)
                    .MSHFlexGrid1.TextMatrix(R, 10) = .MSHFlexGrid1.TextMatrix(R + 1, 10)
                    .MSHFlexGrid1.TextMatrix(R, 11) = .MSHFlexGrid1.TextMatrix(R + 1, 11)
                    .MSHFlexGrid1.TextMatrix(R, 12) = .MSHFlexGrid1.TextMatrix(R + 1, 12)
                    .MSHFlexGrid1.TextMatrix(R, 13) = .MSHFlexGrid1.TextMatrix(R + 1, 13)
                    .MSHFlexGrid1.TextMatrix(R, 14) = .MSHFlexGrid1.TextMatrix(R + 1, 14)
                    .MSHFlexGrid1.TextMatrix(R, 15) = .MSHFlexGrid1.TextMatrix(R + 1, 15)
                    R = R + 1

                Loop
                TotalRecord = .MSHFlexGrid1.Rows
                .MSHFlexGrid1.Rows = TotalRecord - 1
                ' When Text20 is hidden, the box that held the removed line's key is enabled and
                ' focused and the others are disabled. The boxes are tested in the order group,
                ' company, product, party. If none holds text, all four are enabled. A filled
                ' product level then takes focus in every case.
                If .Text20.Visible = False And .Text13.Text.Trim <> "" Then
                    .Text19.Enabled = False
                    .Text14.Enabled = False
                    .Text15.Enabled = False
                    .Text13.Enabled = True
                    .Text13.Focus()
                ElseIf .Text20.Visible = False And .Text14.Text.Trim <> "" Then
                    .Text19.Enabled = False
                    .Text13.Enabled = False
                    .Text15.Enabled = False
                    .Text14.Enabled = True
                    .Text14.Focus()
                ElseIf .Text20.Visible = False And .Text15.Text.Trim <> "" Then
                    .Text19.Enabled = False
                    .Text13.Enabled = False
                    .Text14.Enabled = False
                    .Text15.Enabled = True
                    .Text15.Focus()
                ElseIf .Text20.Visible = False And .Text19.Text.Trim <> "" Then
                    .Text13.Enabled = False
                    .Text14.Enabled = False
                    .Text15.Enabled = False
                    .Text19.Focus()
                Else
                    .Text19.Enabled = True
                    .Text13.Enabled = True
                    .Text14.Enabled = True
                    .Text15.Enabled = True
                    .Text13.Focus()
                End If
                If .Text20.Text.Trim <> "" Then
                    .Text20.Focus()
                End If
            End If

        End With
        TotalRecord = 0
        R = 0
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Saves the form. After the header checks, it deletes every Commissiondetail row for the
    ''' serial and inserts one row per grid line. It then inserts or updates the Commission header
    ''' with the dates, the linked doctor, party, salesman or group code, and the line count.
    ''' Because all detail rows are rewritten, edited and removed grid lines are reflected without
    ''' matching old rows one by one.
    ''' </summary>
    Public Sub Sk_AcceptcommissionSno()
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim Rs_commissiondetail As ADODB.Recordset
        Dim Rs_commission As ADODB.Recordset
        With SK_FrmPrdComission
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf .Text1.Text = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Serial Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()

            ElseIf Sk_DocPartySman() = False Then
                MsgBox("Please Enter Doctor Or Party Or Salesman ???", MsgBoxStyle.Information)
                .Text11.Focus()
            Else
                Rs_commissiondetail = New ADODB.Recordset
                Rs_commission = New ADODB.Recordset
                ' Single quotes in the serial are doubled before it is placed in the SQL literal.
                ' Each Delete removes the current row, and MoveNext steps on until EOF, so every
                ' detail row of the serial is gone before the inserts.
                Rs_commissiondetail.Open("Select * from [Commissiondetail] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                J = Rs_commissiondetail.RecordCount
                If J > 0 Then
                    Do While Not Rs_commissiondetail.EOF
                        Rs_commissiondetail.Delete(ADODB.AffectEnum.adAffectCurrent)
                        Rs_commissiondetail.MoveNext()
                    Loop
                End If
                If Rs_commissiondetail IsNot Nothing Then Rs_commissiondetail.Close()

                ' Grid rows 1 to Rows − 1 hold the lines, so a grid with only its header writes no
                ' details. Each line opens, fills, updates and closes its own recordset.
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    Rs_commissiondetail = New ADODB.Recordset
                    Rs_commissiondetail.Open("Select * from [Commissiondetail]", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Rs_commissiondetail.AddNew()
                    Rs_commissiondetail.Fields("Sno").Value = .Text1.Text
                    ' An empty group column leaves Gno unset. The other code and range columns go
                    ' through Val, so blank text is saved as 0.
                    If .MSHFlexGrid1.TextMatrix(I, 6).Trim <> "" Then
                        Rs_commissiondetail.Fields("Gno").Value = .MSHFlexGrid1.TextMatrix(I, 6).Trim
                    End If
                    Rs_commissiondetail.Fields("Company").Value = Val(.MSHFlexGrid1.TextMatrix(I, 7))
                    Rs_commissiondetail.Fields("Pno1").Value = Val(.MSHFlexGrid1.TextMatrix(I, 8))
                    Rs_commissiondetail.Fields("Commissionper").Value = Val(.MSHFlexGrid1.TextMatrix(I, 5))
                    Rs_commissiondetail.Fields("Partycode").Value = Val(.MSHFlexGrid1.TextMatrix(I, 9))
                    Rs_commissiondetail.Fields("ProdLevel4").Value = Val(.MSHFlexGrid1.TextMatrix(I, 10))
                    Rs_commissiondetail.Fields("FromAmt").Value = Val(.MSHFlexGrid1.TextMatrix(I, 11))
                    Rs_commissiondetail.Fields("ToAmt").Value = Val(.MSHFlexGrid1.TextMatrix(I, 12))
                    Rs_commissiondetail.Fields("Commissionperqty").Value = Val(.MSHFlexGrid1.TextMatrix(I, 13))
                    Rs_commissiondetail.Fields("Fromqty").Value = Val(.MSHFlexGrid1.TextMatrix(I, 14))
                    Rs_commissiondetail.Fields("Toqty").Value = Val(.MSHFlexGrid1.TextMatrix(I, 15))

                    Rs_commissiondetail.Update()
                    If Rs_commissiondetail IsNot Nothing Then Rs_commissiondetail.Close()

                Next I
                J = 0
                Rs_commission = New ADODB.Recordset
                Rs_commission.Open("Select * from [Commission] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                ' J separates new from existing. When no header exists for the serial, AddNew
                ' creates one and its Sno is set. Otherwise the first matching header is
                ' overwritten in place and keeps its Sno.
                J = Rs_commission.RecordCount
                If J = 0 Then
                    Rs_commission.AddNew()
                End If
                If J = 0 Then Rs_commission.Fields("Sno").Value = .Text1.Text
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then
                    Rs_commission.Fields("Sdate").Value = .MaskEdBox1.Text
                Else
                    Rs_commission.Fields("Sdate").Value = DBNull.Value
                End If
                ' A blank From or To date (text reduced to '//' once spaces are removed) falls
                ' back to the financial year bounds loaded into MaskEdBox4 and MaskEdBox5 by
                ' Sk_PrepareCommissionform.
                If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                    Rs_commission.Fields("Fromdate").Value = .MaskEdBox2.Text
                Else
                    Rs_commission.Fields("Fromdate").Value = .MaskEdBox4.Text
                End If

                If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then
                    Rs_commission.Fields("Todate").Value = .MaskEdBox3.Text
                Else
                    Rs_commission.Fields("Todate").Value = .MaskEdBox5.Text
                End If
                ' Each link is saved as Val of its code box when the matching name box has text,
                ' and as 0 otherwise. Example: party named in Text11 with '27' in Text5, other
                ' names blank, stores Pcode = 27 and Doctor = Salesman = AcGroup = 0.
                If .Text10.Text.Trim <> "" Then
                    Rs_commission.Fields("Doctor").Value = Val(.Text4.Text)
                Else
                    Rs_commission.Fields("Doctor").Value = 0
                End If
                If .Text11.Text.Trim <> "" Then
                    Rs_commission.Fields("Pcode").Value = Val(.Text5.Text)
                Else
                    Rs_commission.Fields("Pcode").Value = 0
                End If
                If .Text12.Text.Trim <> "" Then
                    Rs_commission.Fields("Salesman").Value = Val(.Text6.Text)
                Else
                    Rs_commission.Fields("Salesman").Value = 0
                End If
                If .Text24.Text.Trim <> "" Then
                    Rs_commission.Fields("AcGroup").Value = Val(.Text25.Text)
                Else
                    Rs_commission.Fields("AcGroup").Value = 0
                End If
                ' Noofitems is the number of data lines, which is one less than the grid's row
                ' count because row 0 is the header.
                Rs_commission.Fields("Noofitems").Value = .MSHFlexGrid1.Rows - 1
                ' A new header is committed with Update; an existing one is written with
                ' UpdateBatch limited to the current record.
                If J = 0 Then
                    Rs_commission.Update()
                Else
                    Rs_commission.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If J = 0 Then
                    Rs_commission.Update()
                Else
                    Rs_commission.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If Rs_commission IsNot Nothing Then Rs_commission.Close()
                ' Command2 reads '&Accept' only when Sk_GetCommissionsno found no header for the
                ' serial. In that case a fresh serial is fetched for the next entry. After a
                ' modify, the same serial stays in Text1 and receives focus.
                If .Command2.Text = "&Accept" Then
                    .Text1.Text = SK_NewMultiIntSNo("Sno", "Commission", G_Con, .MaskEdBox1.Text, "Sdate")
                    .MaskEdBox2.Focus()
                Else
                    .Text1.Focus()
                End If
            End If

        End With
        I = 0
        J = 0
        Rs_commissiondetail = Nothing
        Rs_commission = Nothing
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Deletes the serial's detail rows first and then its header, using the same quoted serial
    ''' filter as the save routine. Only the current (first) matching header row is deleted.
    ''' </summary>
    Public Sub Sk_DeleteCommissionSno()
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim K As Integer
        Dim Rs_commission As ADODB.Recordset
        Dim Rs_commissiondetail As ADODB.Recordset

        With SK_FrmPrdComission
            Rs_commissiondetail = New ADODB.Recordset

            Rs_commissiondetail.Open("Select * from [Commissiondetail] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            K = Rs_commissiondetail.RecordCount
            If K > 0 Then
                Do While Not Rs_commissiondetail.EOF
                    Rs_commissiondetail.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Rs_commissiondetail.MoveNext()
                Loop
            End If
            If Rs_commissiondetail IsNot Nothing Then Rs_commissiondetail.Close()
            K = 0
            Rs_commission = New ADODB.Recordset
            Rs_commission.Open("Select * from [Commission] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            K = Rs_commission.RecordCount
            If K > 0 Then
                Rs_commission.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Rs_commission IsNot Nothing Then Rs_commission.Close()
            ' The serial is held in an Integer, then the box is cleared and refilled with the same
            ' number, so Text1's TextChanged is raised again for that serial. For non-numeric text
            ' the conversion fails, Resume Next skips it, and the box is refilled with 0.
            I = .Text1.Text
            .Text1.Text = ""
            .Text1.Text = I
            .Text1.Focus()
        End With
        K = 0
        Rs_commission = Nothing
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Loads the serial in Text1 into the form. It resets the detail grid, clears the header and
    ''' entry boxes, rebuilds the grid from Commissiondetail joined to the name tables, then reads
    ''' the Commission header. It sets the Accept or Modify captions that the save routine relies
    ''' on.
    ''' </summary>
    Public Sub Sk_GetCommissionsno()
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim Rs_commission As ADODB.Recordset
        With SK_FrmPrdComission
            ' Text22 selects the layout: 'NO' gives the JK widths with column 0 hidden, and
            ' anything else gives the Sk widths.
            If .Text22.Text = "NO" Then
                JK_ResizeCommisindetailGrid()
            Else
                Sk_ResizeCommisindetailGrid()
            End If
            .Check1.Checked = True
            .Text10.Text = ""
            .Text11.Text = ""
            .Text12.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text17.Text = ""
            .Text2.Text = ""
            .txtCommperQty.Text = ""
            .txtfrmqty.Text = ""
            .txttoAmt.Text = ""

            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            ' Each masked date box has its mask removed, its text cleared and the mask restored,
            ' leaving an empty '##/##/####' box. The other routines treat a date box as blank when
            ' its text, with spaces removed, equals '//'.
            .MaskEdBox2.Mask = ""
            .MaskEdBox2.Text = ""
            .MaskEdBox2.Mask = "##/##/####"
            .MaskEdBox3.Mask = ""
            .MaskEdBox3.Text = ""
            .MaskEdBox3.Mask = "##/##/####"
            .MaskEdBox6.Mask = ""
            .MaskEdBox6.Text = ""
            .MaskEdBox6.Mask = "##/##/####"
            .MaskEdBox7.Mask = ""
            .MaskEdBox7.Text = ""
            .MaskEdBox7.Mask = "##/##/####"
            .Text23.Text = ""
            .Text24.Text = ""

            .txtfromamt.Text = ""
            .txttoAmt.Text = ""
            .txtToqty.Text = ""

            Rs_commission = New ADODB.Recordset
            Dim RsStr As String = String.Empty
            ' Left joins keep every detail row even when its party, product level, company or
            ' product code matches nothing. Those names come back as DBNull, and .ToString turns
            ' them into empty text. The company name comes from a second copy of party aliased p.
            ' The serial goes in through Val, so a non-numeric Text1 queries serial 0.
            RsStr = "Select Commissiondetail.*, prodlevel4.sname as levName, party.pname, p.pname as CompanyName, product.pname as productname   " &
            "from (((([Commissiondetail] left join party on party.pcode=commissiondetail.partycode) " &
            " left join prodlevel4 on prodlevel4.sno=commissiondetail.prodlevel4 ) " &
            " left join party p On commissiondetail.company=p.pcode) " &
            " left join product on product.pno1=commissiondetail.pno1 ) " &
            " where COMMISSIONDETAIL.SNO = " & Val(.Text1.Text)
            Rs_commission.Open(RsStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            J = Rs_commission.RecordCount
            If J > 0 Then
                Do While Not Rs_commission.EOF
                    I = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = I + 1
                    Dim ProdLevel As String = String.Empty
                    ProdLevel = Rs_commission.Fields("levname").Value.ToString
                    Dim Party As String = String.Empty
                    Party = Rs_commission.Fields("pname").Value.ToString
                    Dim Company As String = String.Empty
                    Company = Rs_commission.Fields("companyname").Value.ToString
                    Dim Product As String = String.Empty
                    Product = Rs_commission.Fields("productname").Value.ToString

                    .MSHFlexGrid1.TextMatrix(I, 0) = ProdLevel
                    .MSHFlexGrid1.TextMatrix(I, 1) = Party
                    ' Column 2 gets the raw gno value, the same as column 6, and the
                    ' duplicate-group check compares Text13 against this column.
                    .MSHFlexGrid1.TextMatrix(I, 2) = (Rs_commission.Fields("gno").Value).ToString
                    .MSHFlexGrid1.TextMatrix(I, 3) = Company
                    .MSHFlexGrid1.TextMatrix(I, 4) = Product
                    .MSHFlexGrid1.TextMatrix(I, 5) = Format(Val(Rs_commission.Fields("Commissionper").Value), "########0.00")
                    .MSHFlexGrid1.TextMatrix(I, 6) = (Rs_commission.Fields("gno").Value).ToString
                    .MSHFlexGrid1.TextMatrix(I, 7) = (Rs_commission.Fields("Company").Value).ToString
                    .MSHFlexGrid1.TextMatrix(I, 8) = (Rs_commission.Fields("pno1").Value).ToString
                    .MSHFlexGrid1.TextMatrix(I, 9) = (Rs_commission.Fields("Partycode").Value).ToString
                    .MSHFlexGrid1.TextMatrix(I, 10) = (Rs_commission.Fields("ProdLevel4").Value).ToString
                    ' Amounts pass through ToString and Val before formatting, so a null amount
                    ' shows as '0.00' and a null per-quantity value as '0.000'.
                    .MSHFlexGrid1.TextMatrix(I, 11) = Format(Val((Rs_commission.Fields("FromAmt").Value).ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(I, 12) = Format(Val((Rs_commission.Fields("ToAmt").Value).ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(I, 13) = Format(Val((Rs_commission.Fields("Commissionperqty").Value).ToString), "########0.000")
                    .MSHFlexGrid1.TextMatrix(I, 14) = Format(Val((Rs_commission.Fields("Fromqty").Value).ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(I, 15) = Format(Val((Rs_commission.Fields("Toqty").Value).ToString), "########0.00")

                    Rs_commission.MoveNext()
                Loop
            End If
            If Rs_commission IsNot Nothing Then Rs_commission.Close()
            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
            J = 0
            Rs_commission = New ADODB.Recordset

            Rs_commission.Open("Select * from [commission] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            J = Rs_commission.RecordCount
            If J > 0 Then
                .Command2.Text = "&Modify"

                If Not IsDBNull(Rs_commission.Fields("Sdate").Value) Then
                    .MaskEdBox1.Text = Format(CDate(Rs_commission.Fields("Sdate").Value), "dd/MM/yyyy")
                Else
                    .MaskEdBox1.Text = ""
                End If

                If Not IsDBNull(Rs_commission.Fields("Fromdate").Value) Then
                    .MaskEdBox2.Text = Format(CDate(Rs_commission.Fields("Fromdate").Value), "dd/MM/yyyy")
                Else
                    .MaskEdBox2.Text = ""
                End If

                If Not IsDBNull(Rs_commission.Fields("Todate").Value) Then
                    .MaskEdBox3.Text = Format(CDate(Rs_commission.Fields("Todate").Value), "dd/MM/yyyy")
                Else
                    .MaskEdBox3.Text = ""
                End If
                If Not IsDBNull(Rs_commission.Fields("doctor").Value) Then
                    ' SK_CodeStr is called only for codes above 0. A stored 0 leaves the name box
                    ' empty, and the enable logic below then treats that role as unused.
                    If Rs_commission.Fields("doctor").Value > 0 Then
                        .Text10.Text = SK_CodeStr("Pname", "Sno", Rs_commission.Fields("doctor").Value, "doctor", G_Con)
                    End If
                End If
                If Rs_commission.Fields("Pcode").Value > 0 Then
                    .Text11.Text = SK_CodeStr("pname", "Pcode", Rs_commission.Fields("Pcode").Value, "Party", G_Con)
                End If
                If Not IsDBNull(Rs_commission.Fields("Salesman").Value) Then
                    If Rs_commission.Fields("Salesman").Value > 0 Then
                        .Text12.Text = SK_CodeStr("pname", "Pcode", Rs_commission.Fields("Salesman").Value, "Party", G_Con)
                    End If
                End If
                If Not IsDBNull(Rs_commission.Fields("AcGroup").Value) Then
                    If Rs_commission.Fields("AcGroup").Value > 0 Then
                        .Text24.Text = SK_CodeStr("groupname", "groupaccno", Rs_commission.Fields("AcGroup").Value, "groupaccount", G_Con)
                    End If
                End If

                ' The code boxes are filled from the same fields. A null Pcode gives '0', while a
                ' null doctor, salesman or group gives empty text.
                If IsDBNull(Rs_commission.Fields("doctor").Value) Then
                    .Text4.Text = ""
                Else
                    .Text4.Text = Rs_commission.Fields("doctor").Value
                End If

                If IsDBNull(Rs_commission.Fields("Pcode").Value) Then
                    .Text5.Text = 0
                Else
                    .Text5.Text = Rs_commission.Fields("Pcode").Value
                End If
                If IsDBNull(Rs_commission.Fields("Salesman").Value) Then
                    .Text6.Text = ""
                Else
                    .Text6.Text = Rs_commission.Fields("Salesman").Value
                End If
                If IsDBNull(Rs_commission.Fields("AcGroup").Value) Then
                    .Text25.Text = ""
                Else
                    .Text25.Text = Rs_commission.Fields("AcGroup").Value
                End If
                .Command2.Text = "&Modify"
                .Command6.Text = "Modify &Print"
            Else
                .Command2.Text = "&Accept"
                .Command6.Text = "Accept &Print"
            End If
            If Rs_commission IsNot Nothing Then Rs_commission.Close()
            ' Only the first filled role stays enabled, checked in the order doctor, party,
            ' salesman, account group, so a loaded header keeps its single link. When no name is
            ' filled, all four boxes are open.
            If .Text10.Text.Trim <> "" Then
                .Text10.Enabled = True
                .Text11.Enabled = False
                .Text12.Enabled = False
                .Text24.Enabled = False
            ElseIf .Text11.Text <> "" Then
                .Text11.Enabled = True
                .Text10.Enabled = False
                .Text12.Enabled = False
                .Text24.Enabled = False
            ElseIf .Text12.Text.Trim <> "" Then
                .Text12.Enabled = True
                .Text11.Enabled = False
                .Text10.Enabled = False
                .Text24.Enabled = False
            ElseIf .Text24.Text.Trim <> "" Then
                .Text24.Enabled = True
                .Text12.Enabled = False
                .Text11.Enabled = False
                .Text10.Enabled = False
            Else
                .Text10.Enabled = True
                .Text11.Enabled = True
                .Text12.Enabled = True
                .Text24.Enabled = True
            End If
        End With
        I = 0
        J = 0
        Rs_commission = Nothing
        Exit Sub
ErrHandler:
        Resume Next
    End Sub


    ''' <summary>
    ''' Shows a pick list of every Commission header, highest serial first, in MSHFlexGrid2 inside
    ''' Frame6. Doctor, party and salesman codes are turned into names with SK_CodeStr.
    ''' Sk_ResizePartyAmtsnogrid runs first and also empties MSHFlexGrid1.
    ''' </summary>
    Public Sub Sk_CommissionSnoGrid()
        On Error GoTo ErrHandler
        Dim TotalRows As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim Rs_commission As ADODB.Recordset
        Dim SSql As String = String.Empty
        With SK_FrmPrdComission
            .Label11.Text = ""
            Sk_ResizePartyAmtsnogrid()
            Rs_commission = New ADODB.Recordset
            SSql = "Select * from [Commission] order by sno desc"



            Rs_commission.Open(SSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' Row arithmetic: the fresh grid has 2 rows (header plus one blank). With 3 records,
            ' Rows becomes 5, and J starts at 0 and is raised to 1 before each write, filling rows
            ' 1 to 3. The trailing blank row 4 is removed after the loop.
            K = Rs_commission.RecordCount
            If K > 0 Then
                J = .MSHFlexGrid2.Rows
                I = Rs_commission.RecordCount
                TotalRows = (J) + (I)
                .MSHFlexGrid2.Rows = TotalRows
                J = J - 2
                Do While Not Rs_commission.EOF
                    J = J + 1
                    .MSHFlexGrid2.TextMatrix(J, 0) = Rs_commission.Fields("Sno").Value

                    ' The date columns hold day-first text, or empty text when the field is null.
                    If IsDBNull(Rs_commission.Fields("Sdate").Value) Then
                        .MSHFlexGrid2.TextMatrix(J, 1) = ""
                    Else
                        .MSHFlexGrid2.TextMatrix(J, 1) = Format(CDate(Rs_commission.Fields("Sdate").Value), "dd/MM/yyyy")

                    End If
                    If IsDBNull(Rs_commission.Fields("Sdate").Value) Then
                        .MSHFlexGrid2.TextMatrix(J, 1) = ""
                    Else
                        .MSHFlexGrid2.TextMatrix(J, 1) = Format(CDate(Rs_commission.Fields("Sdate").Value), "dd/MM/yyyy")

                    End If
                    If IsDBNull(Rs_commission.Fields("Fromdate").Value) Then
                        .MSHFlexGrid2.TextMatrix(J, 2) = ""
                    Else
                        .MSHFlexGrid2.TextMatrix(J, 2) = Format(CDate(Rs_commission.Fields("Fromdate").Value), "dd/MM/yyyy")

                    End If
                    If Not IsDBNull(Rs_commission.Fields("Todate").Value) Then
                        .MSHFlexGrid2.TextMatrix(J, 3) = Format(CDate(Rs_commission.Fields("Todate").Value), "dd/MM/yyyy")
                    Else
                        .MSHFlexGrid2.TextMatrix(J, 3) = ""
                    End If
                    ' Names appear only for codes above 0; a zero or null doctor or salesman code
                    ' leaves its cell blank.
                    If Not IsDBNull(Rs_commission.Fields("doctor").Value) Then
                        If Rs_commission.Fields("doctor").Value > 0 Then
                            .MSHFlexGrid2.TextMatrix(J, 4) = SK_CodeStr("Pname", "Sno", Rs_commission.Fields("doctor").Value, "doctor", G_Con)
                        End If
                    End If
                    If Rs_commission.Fields("Pcode").Value > 0 Then
                        .MSHFlexGrid2.TextMatrix(J, 5) = SK_CodeStr("pname", "Pcode", Rs_commission.Fields("Pcode").Value, "Party", G_Con)
                    End If
                    If Not IsDBNull(Rs_commission.Fields("Salesman").Value) Then

                        If Rs_commission.Fields("Salesman").Value > 0 Then
                            .MSHFlexGrid2.TextMatrix(J, 6) = SK_CodeStr("pname", "Pcode", Rs_commission.Fields("Salesman").Value, "Party", G_Con)
                        End If
                    End If
                    Rs_commission.MoveNext()
                Loop
            End If
            If Rs_commission IsNot Nothing Then Rs_commission.Close()
            ' Frame6 is re-parented to the form, positioned and brought to the front so the list
            ' covers the entry area.
            .Frame6.Parent = SK_FrmPrdComission
            With .Frame6
                .Width = 482
                .Left = 80
                .Visible = True
                .BringToFront()
            End With
            ' Drops the trailing blank row left over from the 2-row starting layout, then moves
            ' focus to the grid.
            .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1
            .MSHFlexGrid2.Col = 1
            .MSHFlexGrid2.Focus()
            ' Highlights the current cell in column 1 with OLE colour &HFF00, which is green.
            .MSHFlexGrid2.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End With
        TotalRows = 0
        I = 0
        J = 0
        K = 0
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Appends the detail rows of serial P_Sno to MSHFlexGrid1 without clearing the grid first.
    ''' PmsUtl.ReturnNameFromCode resolves the party, group, company and product codes to names.
    ''' Column use: 0 party, 1 group, 2 company, 3 product, 6 to 8 company, product and party codes,
    ''' 5 percentage, 11 and 12 the amount range.
    ''' </summary>
    Public Sub CommissionSnoGrid_BySalesMan(ByRef P_Sno As Object)
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim Rs_commissiondetail As ADODB.Recordset
        With SK_FrmPrdComission
            Rs_commissiondetail = New ADODB.Recordset
            ' P_Sno passes through Val, so the filter is always numeric and non-numeric input
            ' queries serial 0.
            Rs_commissiondetail.Open("Select * from [Commissiondetail] where sno = " & Val(P_Sno).ToString.Trim, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            J = Rs_commissiondetail.RecordCount
            If J > 0 Then
                Do While Not Rs_commissiondetail.EOF
                    I = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = I + 1

                    ' A name is looked up only when its code is present and above 0; otherwise
                    ' that name column keeps whatever it already held.
                    If Not IsDBNull(Rs_commissiondetail.Fields("PartyCode").Value) Then
                        If Rs_commissiondetail.Fields("PartyCode").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(I, 0) = PmsUtl.ReturnNameFromCode("pname", "Pcode", Rs_commissiondetail.Fields("Partycode").Value, "Party", G_Con)
                        End If
                    End If
                    If Not IsDBNull(Rs_commissiondetail.Fields("gno").Value) Then
                        If Rs_commissiondetail.Fields("gno").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(I, 1) = PmsUtl.ReturnNameFromCode("groupname", "gno", Rs_commissiondetail.Fields("gno").Value, "[group]", G_Con)
                        End If
                    End If
                    If Not IsDBNull(Rs_commissiondetail.Fields("company").Value) Then
                        If Rs_commissiondetail.Fields("company").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(I, 2) = PmsUtl.ReturnNameFromCode("pname", "Pcode", Rs_commissiondetail.Fields("company").Value, "Party", G_Con)
                        End If
                    End If
                    If Not IsDBNull(Rs_commissiondetail.Fields("pno1").Value) Then
                        If Rs_commissiondetail.Fields("pno1").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(I, 3) = PmsUtl.ReturnNameFromCode("pname", "pno1", Rs_commissiondetail.Fields("pno1").Value, "Product", G_Con)
                        End If
                    End If
                    .MSHFlexGrid1.TextMatrix(I, 5) = Rs_commissiondetail.Fields("gno").Value
                    If Not IsDBNull(Rs_commissiondetail.Fields("company").Value) Then
                        .MSHFlexGrid1.TextMatrix(I, 6) = Rs_commissiondetail.Fields("company").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(I, 6) = ""
                    End If
                    .MSHFlexGrid1.TextMatrix(I, 7) = Rs_commissiondetail.Fields("pno1").Value
                    .MSHFlexGrid1.TextMatrix(I, 8) = Rs_commissiondetail.Fields("Partycode").Value
                    ' This assignment replaces the gno written to column 5 earlier, so the column
                    ' ends up holding the percentage with two decimals.
                    .MSHFlexGrid1.TextMatrix(I, 5) = Format(Val(Rs_commissiondetail.Fields("commissionper").Value), "########0.00")
                    .MSHFlexGrid1.TextMatrix(I, 11) = Format(Val(Rs_commissiondetail.Fields("FromAmt").Value), "########0.00")
                    .MSHFlexGrid1.TextMatrix(I, 12) = Format(Val(Rs_commissiondetail.Fields("ToAmt").Value), "########0.00")
                    If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
                    Rs_commissiondetail.MoveNext()
                Loop
            End If
            If Rs_commissiondetail IsNot Nothing Then Rs_commissiondetail.Close()
        End With
        I = 0
        Rs_commissiondetail = Nothing
        J = 0
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Lays out MSHFlexGrid2 as a 7-column list (serial, three dates, doctor, party, salesman) with
    ''' one header row and one blank row. It also empties MSHFlexGrid1 by setting its rows to 0.
    ''' Sk_CommissionSnoGrid's row arithmetic depends on this 2-row starting count.
    ''' </summary>
    Public Sub Sk_ResizePartyAmtsnogrid()
        On Error GoTo ErrHandler
        With SK_FrmPrdComission
            .MSHFlexGrid1.Rows = 0

            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 7
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0
            .MSHFlexGrid2.TextMatrix(0, 0) = "S.No."
            .MSHFlexGrid2.ColWidth(0) = 1000
            .MSHFlexGrid2.ColAlignment(0) = 1
            .MSHFlexGrid2.ColAlignmentFixed(0) = 1
            .MSHFlexGrid2.TextMatrix(0, 1) = "S.Date"
            .MSHFlexGrid2.ColWidth(1) = 1100
            .MSHFlexGrid2.ColAlignment(1) = 1
            .MSHFlexGrid2.ColAlignmentFixed(1) = 1
            .MSHFlexGrid2.TextMatrix(0, 2) = "FromDate"
            .MSHFlexGrid2.ColWidth(2) = 1100
            .MSHFlexGrid2.ColAlignment(2) = 1
            .MSHFlexGrid2.ColAlignmentFixed(2) = 1
            .MSHFlexGrid2.TextMatrix(0, 3) = "To Date"
            .MSHFlexGrid2.ColWidth(3) = 1100
            .MSHFlexGrid2.ColAlignment(3) = 1
            .MSHFlexGrid2.ColAlignmentFixed(3) = 1
            .MSHFlexGrid2.TextMatrix(0, 4) = "Doctor"
            .MSHFlexGrid2.ColWidth(4) = 2500
            .MSHFlexGrid2.ColAlignment(4) = 1
            .MSHFlexGrid2.ColAlignmentFixed(4) = 1
            .MSHFlexGrid2.TextMatrix(0, 5) = "Party"
            .MSHFlexGrid2.ColWidth(5) = 2500
            .MSHFlexGrid2.ColAlignment(5) = 1
            .MSHFlexGrid2.ColAlignmentFixed(5) = 1
            .MSHFlexGrid2.TextMatrix(0, 6) = "SalesMan"
            .MSHFlexGrid2.ColWidth(6) = 2500
            .MSHFlexGrid2.ColAlignment(6) = 1
            .MSHFlexGrid2.ColAlignmentFixed(6) = 1
        End With
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns True when another Commission header for the same doctor code (Text4) has a period
    ''' that clashes with P_Date1 to P_Date2. The check runs only when Text10 holds a doctor name.
    ''' Blank dates fall back to the year bounds in MaskEdBox4 and MaskEdBox5.
    ''' </summary>
    Public Function SK_WrongDateperiodcomDoctor(ByRef P_Date1 As Object, ByRef P_Date2 As Object, ByRef P_Sno As Object) As Boolean
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim CurDec As String = String.Empty
        Dim CurInc As String = String.Empty
        Dim SSql As String = String.Empty
        Dim Rs_commission As ADODB.Recordset

        With SK_FrmPrdComission
            SK_WrongDateperiodcomDoctor = False
            If .Text10.Text.Trim <> "" Then

                Rs_commission = New ADODB.Recordset

                ' CDate parses the date text, and Format rewrites it month-first because Jet SQL
                ' reads # date literals as month/day/year.
                If Replace(P_Date1, " ", "") <> "//" Then
                    CurInc = Format(CDate(P_Date1), "MM/dd/yyyy")
                Else
                    CurInc = Format(CDate(.MaskEdBox4.Text), "MM/dd/yyyy")
                End If
                If Replace(P_Date2, " ", "") <> "//" Then
                    CurDec = Format(CDate(P_Date2), "MM/dd/yyyy")
                Else
                    CurDec = Format(CDate(.MaskEdBox5.Text), "MM/dd/yyyy")
                End If

                ' Because AND binds tighter than OR, each of the three branches carries its own
                ' doctor test. The branches catch a stored period that starts inside the new
                ' range, ends inside it, or covers all of it. Example: a new range of days 1 to 30
                ' against a stored whole-year period matches only the third branch.
                SSql = "Select * From Commission Where Val(Doctor) = '" & Replace(.Text4.Text, "'", "''") & "' And Fromdate Between #" & CurInc & "# And #" & CurDec & "# Or Val(Doctor) = '" & Replace(.Text4.Text, "'", "''") & "' And Todate Between #" & CurInc & "# And #" & CurDec & "# Or Val(Doctor) = '" & Replace(.Text4.Text, "'", "''") & "' And Fromdate <= #" & CurInc & "# And Todate >= #" & CurDec & "#"

                Rs_commission.Open(SSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                J = Rs_commission.RecordCount
                ' Only the first returned row is compared. If its Sno equals P_Sno (the serial
                ' being edited), the result stays False.
                If J > 0 Then
                    I = Rs_commission.Fields("Sno").Value
                    If Val(I) <> Val(P_Sno) Then
                        SK_WrongDateperiodcomDoctor = True
                    End If
                End If
                If Rs_commission IsNot Nothing Then Rs_commission.Close()
            End If
        End With
        I = 0
        J = 0
        CurDec = Nothing
        CurInc = Nothing
        Rs_commission = Nothing
        SSql = Nothing
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Applies the same three-branch overlap test keyed on party code Text5. It runs only when
    ''' Text11 holds a party name, and it also checks that the recordset object exists before
    ''' reading it.
    ''' </summary>
    Public Function SK_WrongDateperiodcomParty(P_Date1 As Object, P_Date2 As Object, P_Sno As Object) As Boolean
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim CurDec As String = String.Empty
        Dim CurInc As String = String.Empty
        Dim SSql As String = String.Empty
        Dim Rs_commission As ADODB.Recordset

        With SK_FrmPrdComission
            SK_WrongDateperiodcomParty = False
            If .Text11.Text.Trim <> "" Then
                Rs_commission = New ADODB.Recordset

                If Replace(P_Date1, " ", "") <> "//" Then
                    CurInc = Format(CDate(P_Date1), "MM/dd/yyyy")
                Else
                    CurInc = Format(CDate(.MaskEdBox4.Text), "MM/dd/yyyy")
                End If
                If Replace(P_Date2, " ", "") <> "//" Then
                    CurDec = Format(CDate(P_Date2), "MM/dd/yyyy")
                Else
                    CurDec = Format(CDate(.MaskEdBox5.Text), "MM/dd/yyyy")
                End If

                SSql = "Select * From Commission Where Val(Pcode) = '" & Replace(.Text5.Text, "'", "''") & "' And Fromdate Between #" & CurInc & "# And #" & CurDec & "# Or Val(Pcode) = '" & Replace(.Text5.Text, "'", "''") & "' And Todate Between #" & CurInc & "# And #" & CurDec & "# Or Val(Pcode) = '" & Replace(.Text5.Text, "'", "''") & "' And Fromdate <= #" & CurInc & "# And Todate >= #" & CurDec & "#"

                Rs_commission.Open(SSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If Rs_commission IsNot Nothing Then
                    J = Rs_commission.RecordCount
                    If J > 0 Then
                        I = Rs_commission.Fields("Sno").Value
                        If Val(I) <> Val(P_Sno) Then
                            SK_WrongDateperiodcomParty = True
                        End If
                    End If
                End If

                If Rs_commission IsNot Nothing Then Rs_commission.Close()
            End If
        End With
        I = 0
        J = 0
        CurDec = Nothing
        CurInc = Nothing
        Rs_commission = Nothing
        SSql = Nothing
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Applies the same overlap test keyed on account group. The optional AcGroup argument replaces
    ''' the code from Text25 when one is given. The check runs only when Text12 has text.
    ''' </summary>
    Public Function JK_WrongDateperiodcomAcGroup(ByRef P_Date1 As Object, ByRef P_Date2 As Object, ByRef P_Sno As Object, Optional ByRef AcGroup As Object = "") As Boolean
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim CurDec As String = String.Empty
        Dim CurInc As String = String.Empty
        Dim Rs_commission As ADODB.Recordset
        With SK_FrmPrdComission
            JK_WrongDateperiodcomAcGroup = False
            If .Text12.Text.Trim <> "" Then
                Rs_commission = New ADODB.Recordset

                If Replace(P_Date1, " ", "") <> "//" Then
                    CurInc = Format(CDate(P_Date1), "MM/dd/yyyy")
                Else
                    CurInc = Format(CDate(.MaskEdBox4.Text), "MM/dd/yyyy")
                End If
                If Replace(P_Date2, " ", "") <> "//" Then
                    CurDec = Format(CDate(P_Date2), "MM/dd/yyyy")
                Else
                    CurDec = Format(CDate(.MaskEdBox5.Text), "MM/dd/yyyy")
                End If
                ' An omitted or empty AcGroup uses Text25. Any other value is joined with '' so it
                ' becomes text before its quotes are doubled.
                If AcGroup = "" Then
                    Rs_commission.Open("Select * From Commission Where Val(AcGroup) = '" & Replace(.Text25.Text, "'", "''") & "' And Fromdate Between #" & CurInc & "# And #" & CurDec & "# Or Val(AcGroup) = '" & Replace(.Text25.Text, "'", "''") & "' And Todate Between #" & CurInc & "# And #" & CurDec & "# Or Val(AcGroup) = '" & Replace(.Text25.Text, "'", "''") & "' And Fromdate <= #" & CurInc & "# And Todate >= #" & CurDec & "#", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    Rs_commission.Open("Select * From Commission Where Val(AcGroup) = '" & Replace(AcGroup & "", "'", "''") & "' And Fromdate Between #" & CurInc & "# And #" & CurDec & "# Or Val(AcGroup) = '" & Replace(AcGroup & "", "'", "''") & "' And Todate Between #" & CurInc & "# And #" & CurDec & "# Or Val(AcGroup) = '" & Replace(AcGroup & "", "'", "''") & "' And Fromdate <= #" & CurInc & "# And Todate >= #" & CurDec & "#", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If

                J = Rs_commission.RecordCount
                If J > 0 Then
                    I = Rs_commission.Fields("Sno").Value
                    If Val(I) <> Val(P_Sno) Then
                        JK_WrongDateperiodcomAcGroup = True
                    End If
                End If
                If Rs_commission IsNot Nothing Then Rs_commission.Close()
            End If
        End With
        I = 0
        J = 0
        CurDec = Nothing
        CurInc = Nothing
        Rs_commission = Nothing
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Applies the same overlap test keyed on salesman code Text6, run only when Text12 holds a
    ''' salesman name.
    ''' </summary>
    Public Function SK_WrongDateperiodcomSman(P_Date1 As Object, P_Date2 As Object, P_Sno As Object) As Boolean
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim J As Integer
        Dim CurDec As String = String.Empty
        Dim CurInc As String = String.Empty
        Dim SSql As String = String.Empty
        Dim Rs_commission As ADODB.Recordset

        With SK_FrmPrdComission
            SK_WrongDateperiodcomSman = False
            If .Text12.Text.Trim <> "" Then
                Rs_commission = New ADODB.Recordset

                If Replace(P_Date1, " ", "") <> "//" Then
                    CurInc = Format(CDate(P_Date1), "MM/dd/yyyy")
                Else
                    CurInc = Format(CDate(.MaskEdBox4.Text), "MM/dd/yyyy")
                End If
                If Replace(P_Date2, " ", "") <> "//" Then
                    CurDec = Format(CDate(P_Date2), "MM/dd/yyyy")
                Else
                    CurDec = Format(CDate(.MaskEdBox5.Text), "MM/dd/yyyy")
                End If

                SSql = "Select * From Commission Where Val(Salesman) = '" & Replace(.Text6.Text, "'", "''") & "' And Fromdate Between #" & CurInc & "# And #" & CurDec & "# Or Val(Salesman) = '" & Replace(.Text6.Text, "'", "''") & "' And Todate Between #" & CurInc & "# And #" & CurDec & "# Or Val(Salesman) = '" & Replace(.Text6.Text, "'", "''") & "' And Fromdate <= #" & CurInc & "# And Todate >= #" & CurDec & "#"

                Rs_commission.Open(SSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                J = Rs_commission.RecordCount
                If J > 0 Then
                    I = Rs_commission.Fields("Sno").Value
                    If Val(I) <> Val(P_Sno) Then
                        SK_WrongDateperiodcomSman = True
                    End If
                End If
                If Rs_commission IsNot Nothing Then Rs_commission.Close()
            End If

        End With
        I = 0
        J = 0
        CurDec = Nothing
        CurInc = Nothing
        Rs_commission = Nothing
        SSql = Nothing
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True when a grid line has the same product level (column 0) as Text20 and the same
    ''' group (column 2) as Text13, ignoring case. It is skipped when Text13 is blank and stops at
    ''' the first match.
    ''' </summary>
    Public Function Sk_DuplicateComGroup() As Boolean
        On Error GoTo ErrHandler
        Dim G As String = String.Empty
        Dim B As String = String.Empty
        Dim I As Integer
        With SK_FrmPrdComission
            Sk_DuplicateComGroup = False
            If .Text13.Text.Trim <> "" Then
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    B = .MSHFlexGrid1.TextMatrix(I, 0)
                    G = .MSHFlexGrid1.TextMatrix(I, 2)
                    If B.ToUpper = .Text20.Text.ToUpper And G.ToUpper = .Text13.Text.ToUpper Then
                        Sk_DuplicateComGroup = True
                        Exit For
                    End If
                Next
            End If
        End With
        G = Nothing
        B = Nothing
        I = 0
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True when a grid line has the same level (column 0) as Text20 and the same company
    ''' (column 3) as Text14, ignoring case. It is skipped when Text14 is blank.
    ''' </summary>
    Public Function Sk_DuplicateComCompany() As Boolean
        On Error GoTo ErrHandler
        Dim G As String = String.Empty
        Dim B As String = String.Empty
        Dim I As Integer
        With SK_FrmPrdComission
            Sk_DuplicateComCompany = False

            If .Text14.Text.Trim <> "" Then
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    B = .MSHFlexGrid1.TextMatrix(I, 0)
                    G = .MSHFlexGrid1.TextMatrix(I, 3)
                    If B.ToUpper = .Text20.Text.ToUpper And G.ToUpper = .Text14.Text.ToUpper Then
                        Sk_DuplicateComCompany = True
                        Exit For
                    End If
                Next
            End If
        End With
        G = Nothing
        B = Nothing
        I = 0
        Exit Function
ErrHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True when a grid line has the same level (column 0) as Text20 and the same party
    ''' (column 1) as Text19, ignoring case. It is skipped when Text19 is blank.
    ''' </summary>
    Public Function Sk_DuplicateComParty() As Boolean
        On Error GoTo ErrHandler
        Dim G As String = String.Empty
        Dim B As String = String.Empty
        Dim I As Integer
        With SK_FrmPrdComission
            Sk_DuplicateComParty = False
            If .Text19.Text.Trim <> "" Then
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    B = .MSHFlexGrid1.TextMatrix(I, 0)
                    G = .MSHFlexGrid1.TextMatrix(I, 1)
                    If B.ToUpper = .Text20.Text.ToUpper And G.ToUpper = .Text19.Text.ToUpper Then
                        Sk_DuplicateComParty = True
                        Exit For
                    End If
                Next

            End If
        End With
        G = Nothing
        B = Nothing
        I = 0
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True when a grid line has the same level (column 0) as Text20 and the same product
    ''' (column 4) as Text15, ignoring case. It is skipped when Text15 is blank.
    ''' </summary>
    Public Function Sk_DuplicateComProduct() As Boolean
        On Error GoTo ErrHandler
        Dim G As String = String.Empty
        Dim B As String = String.Empty
        Dim I As Integer
        With SK_FrmPrdComission
            Sk_DuplicateComProduct = False
            If .Text15.Text.Trim <> "" Then
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    B = .MSHFlexGrid1.TextMatrix(I, 0)
                    G = .MSHFlexGrid1.TextMatrix(I, 4)
                    If B.ToUpper = .Text20.Text.ToUpper And G.ToUpper = .Text15.Text.ToUpper Then
                        Sk_DuplicateComProduct = True
                        Exit For
                    End If
                Next

            End If
        End With
        G = Nothing
        B = Nothing
        I = 0
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns 1 when some grid line matches Text20, Text19, Text13, Text14 and Text15 on columns 0
    ''' to 4 together, ignoring case, and 0 otherwise. Blank boxes take part in the match. Example:
    ''' level 'A', group 'G' and everything else blank matches an existing line with exactly those
    ''' values.
    ''' </summary>
    Public Function JK_DuplicateProdLevel() As Short
        On Error GoTo ErrHandler
        Dim G As String = String.Empty
        Dim B As String = String.Empty
        Dim P As String = String.Empty
        Dim S As String = String.Empty
        Dim N As String = String.Empty
        Dim I As Integer
        With SK_FrmPrdComission
            JK_DuplicateProdLevel = 0
            For I = 1 To .MSHFlexGrid1.Rows - 1
                N = .MSHFlexGrid1.TextMatrix(I, 0)
                S = .MSHFlexGrid1.TextMatrix(I, 1)
                P = .MSHFlexGrid1.TextMatrix(I, 2)
                B = .MSHFlexGrid1.TextMatrix(I, 3)
                G = .MSHFlexGrid1.TextMatrix(I, 4)
                If N.ToUpper = .Text20.Text.ToUpper And S.ToUpper = .Text19.Text.ToUpper And P.ToUpper = .Text13.Text.ToUpper And B.ToUpper = .Text14.Text.ToUpper And G.ToUpper = .Text15.Text.ToUpper Then
                    JK_DuplicateProdLevel = 1
                    Exit For
                End If
            Next

        End With
        G = Nothing
        B = Nothing
        P = Nothing
        S = Nothing
        N = Nothing
        I = 0
        Exit Function
ErrHandler:
        Resume Next
    End Function
    ''' <summary>
    ''' Opens the Doctor table and reads its record count, then sets the result to True. The return
    ''' value does not depend on the count, and an error also continues on to the True assignment.
    ''' </summary>
    Public Function SK_DocSelection() As Boolean
        On Error GoTo ErrHandler
        Dim J As Integer
        Dim Rs_doctor As New ADODB.Recordset
        Dim SSql As String = String.Empty
        SSql = "Select * From Doctor"

        Rs_doctor.Open(SSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        J = Rs_doctor.RecordCount
        If Rs_doctor IsNot Nothing Then Rs_doctor.Close()
        SK_DocSelection = True
        J = 0
        Rs_doctor = Nothing
        SSql = Nothing
        Exit Function
ErrHandler:
        Resume Next
    End Function

End Module
