''' <summary>
''' Runs the LR dispatch screen SK_frmSInvLrNo, which ties Sale and Transferout invoices to
''' transport details under one serial number held in Text1. Sk_GetLRInvDetail loads an invoice into
''' the entry fields. Sk_FillInvLrNoGrid checks it and appends it to MSHFlexGrid1,
''' SK_RemoveInvLrnogridItem takes a row back out for editing, and Label12 keeps the row count. On
''' accept, the LRdetail rows already saved for the serial are first undone on their invoices
''' through Sk_UpdateInvoice and deleted. Each grid row is then written to LRdetail, its freight, LR
''' fields and recomputed gross go onto the matching invoice record, and the [LR] header row is
''' inserted or updated. Sk_GetSInvLrsno reloads a saved serial and sets the Command2 caption to
''' &amp;Accept or &amp;Modify, and the accept routines read that caption to choose the prompt, the
''' log action and whether to issue a new serial.
''' </summary>
Module Sk_ModInvLrno
    ''' <summary>
    ''' Resets the form for a fresh entry: today's date, a new serial, an empty grid and blank
    ''' detail fields.
    ''' </summary>
    Public Sub Sk_PrepareInvlrno()
        On Error Resume Next
        With SK_frmSInvLrNo
            ' The serial date is kept as dd/MM/yyyy text, the same layout the "##/##/####" masks
            ' and the later CDate/Format calls use.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            ' The new serial is taken from the Sno field of the [LR] table, the same table the
            ' accept routines write the header row to.
            .Text1.Text = SKP_NewIntTempNo("Sno", "[LR]")
            Sk_ResizeInvLrNoGrid()
            ' Sk_GetLRInvDetail is used here only for its clearing step. It blanks every detail
            ' field first, and it finds an invoice only if txtinvtype and txtinvno already hold
            ' one.
            Sk_GetLRInvDetail()
        End With

    End Sub
    ''' <summary>
    ''' Rebuilds MSHFlexGrid1 as ten columns with a single fixed header row and no data rows. Every
    ''' other routine relies on this column order: 0 type, 1 invoice no, 2 invoice date, 3
    ''' transport, 4 permit, 5 LR no, 6 LR date, 7 due date, 8 freight, 9 cases.
    ''' </summary>
    Public Sub Sk_ResizeInvLrNoGrid()
        On Error Resume Next
        Dim I As Integer
        With SK_frmSInvLrNo
            ' Shrinking to zero rows and columns throws away every old cell before the grid is
            ' rebuilt.
            .MSHFlexGrid1.Rows = 0 : .MSHFlexGrid1.Cols = 0
            ' Two rows are needed so that one can be fixed while a normal row still exists. The
            ' extra row is removed again once the headers are set.
            .MSHFlexGrid1.Rows = 2 : .MSHFlexGrid1.Cols = 10
            .MSHFlexGrid1.FixedRows = 1 : .MSHFlexGrid1.FixedCols = 0
            ' Column widths are in twips, the grid's native unit.
            .MSHFlexGrid1.ColWidth(0) = 1450
            .MSHFlexGrid1.ColWidth(1) = 2000
            .MSHFlexGrid1.ColWidth(2) = 1450
            .MSHFlexGrid1.ColWidth(3) = 3500
            .MSHFlexGrid1.ColWidth(4) = 1500
            .MSHFlexGrid1.ColWidth(5) = 3000
            .MSHFlexGrid1.ColWidth(6) = 1400
            .MSHFlexGrid1.ColWidth(7) = 1400
            .MSHFlexGrid1.ColWidth(8) = 1000
            .MSHFlexGrid1.ColWidth(9) = 2000

            ' Header captions go in row 0. Column 4 is the permit number and column 5 the LR
            ' number, and the fill, remove and load routines follow this order.
            .MSHFlexGrid1.TextMatrix(0, 0) = "Type"
            ' Alignment value 1 is the flex grid's left-centre setting, used for every column.
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 1) = "INV NO"
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.TextMatrix(0, 2) = "INV DATE"
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 3) = "TRANSPORT / COURIER NAME"
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.TextMatrix(0, 4) = "PERMIT NO"
            .MSHFlexGrid1.ColAlignment(4) = 1
            .MSHFlexGrid1.TextMatrix(0, 5) = "L R / CONSIGNMENT NO"
            .MSHFlexGrid1.ColAlignment(5) = 1
            .MSHFlexGrid1.TextMatrix(0, 6) = "L R / COURIER DATE"
            .MSHFlexGrid1.ColAlignment(6) = 1
            .MSHFlexGrid1.TextMatrix(0, 7) = "DUE DATE"
            .MSHFlexGrid1.ColAlignment(7) = 1
            .MSHFlexGrid1.TextMatrix(0, 8) = "FREIGHT"
            .MSHFlexGrid1.ColAlignment(8) = 1

            .MSHFlexGrid1.TextMatrix(0, 9) = "NO OF CASES"
            .MSHFlexGrid1.ColAlignment(9) = 1

            .MSHFlexGrid1.FixedRows = 1
            ' This removes the placeholder data row. The grid is left with only the header, so the
            ' next appended row lands at index 1.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            ' Setting Row and Col selects each header cell in turn so that CellBackColor and
            ' CellForeColor apply to that one cell and give it the fixed-row colours.
            For I = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = I
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With
        I = 0
    End Sub
    ''' <summary>
    ''' Loads the invoice named by txtinvtype and txtinvno into the entry fields and labels. Every
    ''' field is blanked first, so a failed lookup leaves the form empty. This blank date in
    ''' MaskEdBox2 is what Sk_FillInvLrNoGrid treats as "not a valid invoice".
    ''' </summary>
    Public Sub Sk_GetLRInvDetail()
        On Error Resume Next
        Dim J As Integer
        Dim PrCode As String = String.Empty
        With SK_frmSInvLrNo
            ' The mask is removed before Text is set to empty and then put back. An empty string
            ' does not have to fit "##/##/####", and the box comes back showing just its slashes.
            .MaskEdBox2.Mask = "" : .MaskEdBox2.Text = "" : .MaskEdBox2.Mask = "##/##/####"
            .Text6.Text = "" : .Text4.Text = "" : .MaskEdBox4.Mask = "" : .MaskEdBox4.Text = "" : .MaskEdBox4.Mask = "##/##/####"
            .MaskEdBox3.Mask = "" : .MaskEdBox3.Text = "" : .MaskEdBox3.Mask = "##/##/####"
            .MaskEdBox2.Mask = "" : .MaskEdBox2.Text = "" : .MaskEdBox2.Mask = "##/##/####"
            ' These labels are display-only copies of invoice data (party, district, transport,
            ' cases, private mark, challan), and each load starts them blank.
            .Text2.Text = "" : .txtprmitno.Text = "" : .Label20.Text = "" : .Label21.Text = "" : .Label22.Text = "" : .Label23.Text = "" : .Label24.Text = "" : .Label24.Text = "" : .Label24.Text = "" : .Label25.Text = "" : .Label26.Text = ""

            ' txtTransport is cleared separately because, unlike Label23, it is editable. Its
            ' value goes into grid column 3 when the row is added.
            .txtTransport.Text = ""
            Dim Rs As New ADODB.Recordset : Dim selectcmd As String = String.Empty
            ' The type is matched trimmed and case-insensitive against SALE and TRANSFEROUT. With
            ' any other type nothing is opened, RecordCount cannot be read, and the fields stay
            ' blank.
            If .txtinvtype.Text.Trim.ToUpper = "SALE" Then
                selectcmd = "Select * From Sale Where Invno = '" & Replace(.txtinvno.Text.Trim, "'", "''") & "'"
                ' Cursor type 3 is a static cursor. RecordCount reports a real count with it, and
                ' the J > 0 test below depends on that.
                Rs.Open(selectcmd, G_Con, 3, 2)
            ElseIf .txtinvtype.Text.Trim.ToUpper = "TRANSFEROUT" Then
                selectcmd = "Select * From Transferout Where Invno = '" & Replace(.txtinvno.Text.Trim, "'", "''") & "'"
                Rs.Open(selectcmd, G_Con, 3, 2)
            End If

            ' Only the first matching record is read. Invoice numbers are assumed to pick one row
            ' in the chosen table.
            J = Rs.RecordCount
            If J > 0 Then
                ' Each date is converted through CDate and shown as dd/MM/yyyy. A null or empty
                ' field leaves the box blank from the clearing step above.
                If IsDBNull(Rs.Fields("Invdate").Value) = False Then
                    If Rs.Fields("Invdate").Value.ToString <> "" Then .MaskEdBox2.Text = Format(CDate(Rs.Fields("Invdate").Value), "dd/MM/yyyy")
                End If

                ' Credit days come from the Party row whose Pcode matches the invoice's Pcode.
                If Rs.Fields("Pcode").Value.ToString <> "" Then
                    Dim creditdays As String = String.Empty
                    creditdays = SKP_IntCodeString("Creditdays", "Pcode", Rs.Fields("Pcode").Value.ToString, "Party", G_Con.ConnectionString)
                    .Text6.Text = creditdays

                End If

                ' The due date, LR date and LR number already stored on the invoice are shown, so
                ' reopening an invoice that is already on an LR brings back its earlier transport
                ' details.
                If IsDBNull(Rs.Fields("Duedate").Value) = False Then
                    If Rs.Fields("Duedate").Value.ToString <> "" Then .MaskEdBox4.Text = Format(CDate(Rs.Fields("Duedate").Value), "dd/MM/yyyy")
                End If
                If IsDBNull(Rs.Fields("Lrdate").Value) = False Then
                    If Rs.Fields("Lrdate").Value.ToString <> "" Then .MaskEdBox3.Text = Format(CDate(Rs.Fields("Lrdate").Value), "dd/MM/yyyy")
                End If

                If IsDBNull(Rs.Fields("Lrno").Value) = False Then
                    If Rs.Fields("Lrno").Value.ToString <> "" Then .Text2.Text = Rs.Fields("lrno").Value.ToString
                End If
                If IsDBNull(Rs.Fields("permitNo").Value) = False Then
                    If Rs.Fields("permitNo").Value.ToString <> "" Then .txtprmitno.Text = Rs.Fields("permitNo").Value.ToString
                End If
                ' Val turns the stored freight into a number, so a value such as 250.50 shows as
                ' 250.5 in Text4.
                If IsDBNull(Rs.Fields("Frieght").Value) = False Then
                    If Rs.Fields("Frieght").Value.ToString <> "" Then .Text4.Text = Val(Format(Rs.Fields("Frieght").Value.ToString, "########0.00"))
                End If
                ' The party name is a second Party lookup on the same Pcode, shown in Label20.
                If IsDBNull(Rs.Fields("Pcode").Value) = False Then
                    If Rs.Fields("Pcode").Value.ToString <> "" Then .Label20.Text = SKP_IntCodeString("Pname", "Pcode", Rs.Fields("Pcode").Value.ToString, "Party", G_Con.ConnectionString)
                End If

                ' The party's district number is fetched first and then resolved to a name in the
                ' District table.
                If IsDBNull(Rs.Fields("Pcode").Value) = False Then
                    If Rs.Fields("Pcode").Value.ToString <> "" Then PrCode = SKP_IntCodeString("Partydistrict", "Pcode", Rs.Fields("Pcode").Value.ToString, "Party", G_Con.ConnectionString)
                End If
                ' A district number of zero or non-numeric text skips the District lookup and
                ' leaves Label21 blank.
                If Val(PrCode) > 0 Then .Label21.Text = SKP_IntCodeString("districtname", "Districtno", PrCode, "District", G_Con.ConnectionString)
                ' Label23 shows the transport only when it is non-empty.
                If IsDBNull(Rs.Fields("Transport").Value) = False Then
                    If Rs.Fields("Transport").Value.ToString <> "" Then .Label23.Text = Rs.Fields("Transport").Value.ToString
                End If
                ' txtTransport is filled from the invoice's Transport field.
                If IsDBNull(Rs.Fields("Transport").Value.ToString()) = False Then
                    .txtTransport.Text = Rs.Fields("Transport").Value.ToString
                Else
                    .txtTransport.Text = ""
                End If

                ' The case count is shown both in Label22 and in the editable txtNoofcases, and
                ' the latter is what goes into grid column 9.
                If IsDBNull(Rs.Fields("nofcases").Value) = False Then
                    If Rs.Fields("nofcases").Value.ToString <> "" Then .Label22.Text = Val(Rs.Fields("nofcases").Value.ToString)
                End If
                If IsDBNull(Rs.Fields("nofcases").Value) = False Then
                    If Rs.Fields("nofcases").Value.ToString <> "" Then .txtNoofcases.Text = Val(Rs.Fields("nofcases").Value.ToString)
                End If
                ' Private mark and challan number are shown as the numeric value Val gives, so
                ' text such as "12A" becomes 12.
                If IsDBNull(Rs.Fields("Privatemark").Value) = False Then
                    If Rs.Fields("Privatemark").Value.ToString <> "" Then .Label24.Text = Val(Rs.Fields("Privatemark").Value.ToString)
                End If
                If IsDBNull(Rs.Fields("challanno").Value) = False Then
                    If Rs.Fields("challanno").Value.ToString <> "" Then .Label25.Text = Val(Rs.Fields("challanno").Value.ToString)
                End If
                If IsDBNull(Rs.Fields("challandate").Value) = False Then
                    ' The challan date goes through the same CDate and dd/MM/yyyy conversion as
                    ' the other dates.
                    If Rs.Fields("challandate").Value.ToString <> "" Then .Label26.Text = Format(CDate(Rs.Fields("challandate").Value.ToString), "dd/MM/yyyy")
                End If

            End If

            ' The recordset is closed whether or not a record was found.
            If Rs Is Nothing = False Then Rs.Close()
            Rs = Nothing : selectcmd = Nothing

        End With
        J = 0 : PrCode = Nothing
    End Sub
    ''' <summary>
    ''' Adds the invoice now in the entry fields as a new grid row after a fixed sequence of checks.
    ''' The first check that fails shows a message, moves focus to the field concerned and leaves
    ''' the grid unchanged.
    ''' </summary>
    Public Sub Sk_FillInvLrNoGrid()
        On Error Resume Next
        Dim RTag As Integer
        With SK_frmSInvLrNo
            ' Serial checks come first because every row belongs to the serial in Text1. An empty
            ' value or the literal "0" is refused.
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .Text1.Focus() : Exit Sub
            End If
            If .Text1.Text = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus() : Exit Sub
            End If

            If .txtinvtype.Text = "" Then
                MsgBox("Please Enter Type ???", MsgBoxStyle.Information)
                .txtinvtype.Focus() : Exit Sub
            End If
            If .txtinvno.Text = "" Then
                MsgBox("Please Enter Invoice No. ???", MsgBoxStyle.Information)
                .txtinvno.Focus() : Exit Sub
            End If
            ' After Sk_GetLRInvDetail, MaskEdBox2 is blank (only "//" once spaces are removed)
            ' when no invoice date was found. That is why the message speaks of the invoice number
            ' rather than the date.
            If Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Please Enter Valid Invoice No. ???", MsgBoxStyle.Information)
                .txtinvno.Focus() : Exit Sub
            End If
            ' The same type and invoice number may not appear twice in the grid. The comparison is
            ' case-insensitive, so "Sale" and "SALE" count as the same type.
            If Sk_DuplicateLRInvno() = True Then
                MsgBox("Duplicate Invoice Not Allowed ???", MsgBoxStyle.Information)
                .txtinvno.Focus() : Exit Sub
            End If
            If .Text2.Text = "" Then
                MsgBox("Please Enter L.R. No. ???", MsgBoxStyle.Information)
                .Text2.Focus() : Exit Sub
            End If
            If .txtprmitno.Text = "" Then
                MsgBox("Please Enter Permit No ???", MsgBoxStyle.Information)
                .txtprmitno.Focus() : Exit Sub
            End If
            ' A masked date with no digits reduces to "//" once its spaces are removed. That is
            ' the test for a missing LR date here and for a missing due date below.
            If Replace(.MaskEdBox3.Text, " ", "") = "//" Or Replace(.MaskEdBox3.Text, " ", "") = "//" Or Replace(.MaskEdBox3.Text, " ", "") = "//" Then
                MsgBox("Please Enter Valid L.R. Date ???", MsgBoxStyle.Information)
                .MaskEdBox3.Focus() : Exit Sub
            End If
            If Replace(.MaskEdBox4.Text, " ", "") = "//" Or Replace(.MaskEdBox4.Text, " ", "") = "//" Or Replace(.MaskEdBox4.Text, " ", "") = "//" Then
                MsgBox("Please Enter Valid Due Date ???", MsgBoxStyle.Information)
                .MaskEdBox4.Focus() : Exit Sub
            End If
            ' A repeated LR number only produces a warning. The row is still added, unlike a
            ' repeated invoice.
            If Sk_DuplicateLRno() = True Then
                MsgBox("Please Check That You Are Entering Duplicate L.R. No.", MsgBoxStyle.Information)
            End If
            ' Before the grid grows, Rows is the index of the new row. With the header and two
            ' rows present, Rows is 3, so the new row goes at index 3 and Rows becomes 4.
            RTag = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = RTag + 1


            .MSHFlexGrid1.TextMatrix(RTag, 0) = .txtinvtype.Text
            .MSHFlexGrid1.TextMatrix(RTag, 1) = .txtinvno.Text
            .MSHFlexGrid1.TextMatrix(RTag, 2) = .MaskEdBox2.Text
            .MSHFlexGrid1.TextMatrix(RTag, 3) = .txtTransport.Text
            ' The LR number goes to column 5 and the permit number to column 4, matching the
            ' header layout.
            .MSHFlexGrid1.TextMatrix(RTag, 5) = .Text2.Text
            .MSHFlexGrid1.TextMatrix(RTag, 4) = .txtprmitno.Text
            .MSHFlexGrid1.TextMatrix(RTag, 6) = .MaskEdBox3.Text
            .MSHFlexGrid1.TextMatrix(RTag, 7) = .MaskEdBox4.Text
            ' Freight is stored as text with two decimals. "250" becomes "250.00", and text that
            ' Val cannot read becomes "0.00".
            .MSHFlexGrid1.TextMatrix(RTag, 8) = Format(Val(.Text4.Text), "########0.00")
            .MSHFlexGrid1.TextMatrix(RTag, 9) = .txtNoofcases.Text
            ' Label12 counts the grid's data rows. It is saved as Noofitems and checked by
            ' Sk_AcceptSinvLrSno before saving.
            .Label12.Text = Val(.Label12.Text) + 1
            ' The date boxes are emptied with the same drop-mask, clear, restore-mask sequence
            ' used in Sk_GetLRInvDetail.
            .MaskEdBox2.Mask = "" : .MaskEdBox2.Text = "" : .MaskEdBox2.Mask = "##/##/####"
            .MaskEdBox3.Mask = "" : .MaskEdBox3.Text = "" : .MaskEdBox3.Mask = "##/##/####"
            .MaskEdBox4.Mask = "" : .MaskEdBox4.Text = "" : .MaskEdBox4.Mask = "##/##/####"
            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
            .txtinvtype.Text = ""
            .txtinvno.Text = ""
            .Text2.Text = ""
            .Text4.Text = ""
            .txtprmitno.Text = ""
            .txtNoofcases.Text = ""
            ' With txtinvtype now empty, Sk_GetLRInvDetail finds nothing and only blanks the
            ' remaining labels and txtTransport, which are not cleared just above.
            Sk_GetLRInvDetail()
            .txtinvtype.Focus()
        End With
        RTag = 0
    End Sub
    ''' <summary>
    ''' Takes the selected grid row out and puts its values back in the entry fields so it can be
    ''' edited and added again. The rows below it move up one place.
    ''' </summary>
    Public Sub SK_RemoveInvLrnogridItem()
        On Error Resume Next
        Dim J As Integer
        Dim Rtg As Integer
        With SK_frmSInvLrNo
            Rtg = .MSHFlexGrid1.Row
            ' Row 0 is the header, so nothing is removed when the header or no row is selected.
            If Rtg <= 0 Then Exit Sub
            ' Fields are copied back column by column, using the same column map as
            ' Sk_FillInvLrNoGrid.
            .txtinvtype.Text = .MSHFlexGrid1.TextMatrix(Rtg, 0)
            .txtinvno.Text = .MSHFlexGrid1.TextMatrix(Rtg, 1)
            .MaskEdBox2.Text = .MSHFlexGrid1.TextMatrix(Rtg, 2)
            .txtTransport.Text = .MSHFlexGrid1.TextMatrix(Rtg, 3)
            .Text2.Text = .MSHFlexGrid1.TextMatrix(Rtg, 5)
            .txtprmitno.Text = .MSHFlexGrid1.TextMatrix(Rtg, 4)

            ' A blank grid date is written back as the mask placeholder "  /  /    ", which keeps
            ' the masked box in its empty state.
            If Trim(.MSHFlexGrid1.TextMatrix(Rtg, 6)) = "" Then .MaskEdBox3.Text = "  /  /    " Else .MaskEdBox3.Text = .MSHFlexGrid1.TextMatrix(Rtg, 6)
            If Trim(.MSHFlexGrid1.TextMatrix(Rtg, 7)) = "" Then .MaskEdBox4.Text = "  /  /    " Else .MaskEdBox4.Text = .MSHFlexGrid1.TextMatrix(Rtg, 7)
            .Text4.Text = .MSHFlexGrid1.TextMatrix(Rtg, 8)
            .txtNoofcases.Text = .MSHFlexGrid1.TextMatrix(Rtg, 9)
            ' The counter goes down by one to match the row removed below.
            .Label12.Text = Val(.Label12.Text) - 1

            ' Each row below is copied one place up until the last row is reached. With Rows = 4
            ' and row 1 selected, row 2 goes to 1 and row 3 goes to 2, the loop stops at index 3,
            ' and the last row is then dropped.
            Do While Rtg <> .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.TextMatrix(Rtg, 0) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 0)
                .MSHFlexGrid1.TextMatrix(Rtg, 1) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 1)
                .MSHFlexGrid1.TextMatrix(Rtg, 2) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 2)
                .MSHFlexGrid1.TextMatrix(Rtg, 3) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 3)
                .MSHFlexGrid1.TextMatrix(Rtg, 4) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 4)
                .MSHFlexGrid1.TextMatrix(Rtg, 5) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 5)
                .MSHFlexGrid1.TextMatrix(Rtg, 6) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 6)
                .MSHFlexGrid1.TextMatrix(Rtg, 7) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 7)
                .MSHFlexGrid1.TextMatrix(Rtg, 8) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 8)
                .MSHFlexGrid1.TextMatrix(Rtg, 9) = .MSHFlexGrid1.TextMatrix(Rtg + 1, 9)
                Rtg = Rtg + 1
            Loop

            ' Dropping the last row removes the copy left behind by the shift.
            J = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = J - 1
            .Text2.Focus()
        End With
        J = 0 : Rtg = 0
    End Sub
    ''' <summary>
    ''' Saves the grid under the serial in Text1 with no field checks and no confirmation. Apart
    ''' from that it runs the same save steps as Sk_AcceptSinvLrSno.
    ''' </summary>
    Public Sub Sk_AcceptPrintinvLrSno()
        Dim TotLRFreight As Double
        ' Any error jumps to ERR1, which resumes at the next statement, so a failing step is
        ' skipped and the save carries on.
        On Error GoTo ERR1
        Dim TotFreight As Double
        Dim RSale As Double
        Dim RTdiff As Double
        Dim TFrieght As Double
        Dim TGross As Double
        Dim TVatAmt As Double
        Dim ROFF As Double
        Dim GrRoff As Double
        Dim Roundoff As Integer
        Dim I As Integer
        Dim freight As Double
        Dim SInvno As String = String.Empty
        Dim Stype As String = String.Empty
        Dim Noofitem As Integer
        Dim K As Object
        Dim RsInv As New ADODB.Recordset
        Dim selectcmdsale As String = String.Empty
        Dim selectcmdTransferout As String = String.Empty

        With SK_frmSInvLrNo
            ''LR Type In Detail
            Dim RsItem As New ADODB.Recordset
            Dim SQLquery1 As String = String.Empty
            ' The rows saved earlier for this serial are replayed first. Re-saving an edited LR
            ' therefore removes the old freight from each invoice before the grid's freight is
            ' added again.
            SQLquery1 = "Select * from [LRdetail] where Sno = " & Val(.Text1.Text) & ""
            RsItem.Open(SQLquery1, G_Con, 3, 2)
            Noofitem = RsItem.RecordCount
            If Noofitem > 0 Then
                While (RsItem.EOF = False)
                    ' A null Type becomes an empty string. Sk_UpdateInvoice then matches neither
                    ' SALE nor TOUT and leaves that invoice untouched.
                    If IsDBNull(RsItem.Fields("Type").Value) = True Then Stype = "" Else Stype = RsItem.Fields("Type").Value
                    SInvno = RsItem.Fields("Invno").Value
                    freight = RsItem.Fields("Frieght").Value
                    ' The invoice is restored before its detail row is deleted, because the
                    ' freight to take back off comes from that row.
                    Call Sk_UpdateInvoice(SInvno, Stype, freight)
                    ' Delete with 1 removes only the current record, and MoveNext then steps to
                    ' the next stored row.
                    RsItem.Delete(1)
                    RsItem.MoveNext()
                End While
            End If
            If RsItem Is Nothing = False Then RsItem.Close()
            ' One LRdetail row is written for each grid row from index 1, so the header row is
            ' skipped.
            For I = 1 To .MSHFlexGrid1.Rows - 1
                Dim RsDetail As New ADODB.Recordset
                SQLquery1 = "Select * from [LRdetail] where Sno = " & Val(.Text1.Text) & ""
                ' The recordset is opened only as a place to call AddNew on the LRdetail table.
                RsDetail.Open(SQLquery1, G_Con, 3, 2)
                RsDetail.AddNew()
                RsDetail.Fields("Sno").Value = .Text1.Text
                If .MSHFlexGrid1.TextMatrix(I, 1).Trim <> "" Then RsDetail.Fields("Invno").Value = .MSHFlexGrid1.TextMatrix(I, 1).Trim
                If .MSHFlexGrid1.TextMatrix(I, 3).Trim <> "" Then RsDetail.Fields("Transport").Value = .MSHFlexGrid1.TextMatrix(I, 3)
                If .MSHFlexGrid1.TextMatrix(I, 5).Trim <> "" Then RsDetail.Fields("LRno").Value = .MSHFlexGrid1.TextMatrix(I, 5)
                If .MSHFlexGrid1.TextMatrix(I, 4).Trim <> "" Then RsDetail.Fields("permitno").Value = .MSHFlexGrid1.TextMatrix(I, 4)
                ' Dates are read back from the grid text with CDate and stored as dd/MM/yyyy text.
                If .MSHFlexGrid1.TextMatrix(I, 6).Trim <> "" Then RsDetail.Fields("LRdate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 6)), "dd/MM/yyyy")
                If .MSHFlexGrid1.TextMatrix(I, 7).Trim <> "" Then RsDetail.Fields("Duedate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 7)), "dd/MM/yyyy")
                If .MSHFlexGrid1.TextMatrix(I, 8).Trim <> "" Then RsDetail.Fields("Frieght").Value = Val(.MSHFlexGrid1.TextMatrix(I, 8))

                ' Freight is summed over every row and passed to the user log as the LR total.
                TotLRFreight = TotLRFreight + Val(.MSHFlexGrid1.TextMatrix(I, 8))

                If .MSHFlexGrid1.TextMatrix(I, 9).Trim <> "" Then RsDetail.Fields("nofcases").Value = Val(.MSHFlexGrid1.TextMatrix(I, 9))
                SInvno = .MSHFlexGrid1.TextMatrix(I, 1).Trim

                ' The grid type decides both the stored Type code and the invoice table.
                ' TRANSFEROUT is saved as "TOUT", the code Sk_UpdateInvoice, Sk_InVnoInvdate and
                ' Sk_GetSInvLrsno look for.
                If .MSHFlexGrid1.TextMatrix(I, 0).ToUpper = "SALE" Then
                    RsDetail.Fields("Type").Value = "SALE"
                    selectcmdsale = "Select * From Sale Where Invno = '" & Replace(SInvno.Trim, "'", "''") & "'"
                    RsInv.Open(selectcmdsale, G_Con, 3, 2)
                End If

                If .MSHFlexGrid1.TextMatrix(I, 0).ToUpper = "TRANSFEROUT" Then
                    RsDetail.Fields("Type").Value = "TOUT"
                    selectcmdTransferout = "Select * From Transferout Where Invno = '" & Replace(SInvno.Trim, "'", "''") & "'"
                    RsInv.Open(selectcmdTransferout, G_Con, 3, 2)
                End If

                ' The detail row is saved before the invoice is changed, so it exists even when no
                ' invoice record is found.
                RsDetail.Update()

                ' Roundoff briefly holds the invoice record count. It is reused later for the
                ' rounded gross.
                Roundoff = RsInv.RecordCount
                If Roundoff > 0 Then

                    ' Missing freight, gross or rounded-off values are treated as zero before the
                    ' totals are recomputed.
                    If IsDBNull(RsInv.Fields("Frieght").Value) = False Then
                        If Val(RsInv.Fields("Frieght").Value).ToString <> "" Then
                            TFrieght = Val(RsInv.Fields("Frieght").Value).ToString
                        Else
                            TFrieght = 0.0
                        End If
                    Else
                        TFrieght = 0.0
                    End If
                    If IsDBNull(RsInv.Fields("Gross").Value) = False Then
                        If Val(RsInv.Fields("Gross").Value).ToString <> "" Then

                            TGross = Val(RsInv.Fields("Gross").Value).ToString
                        Else
                            TGross = 0.0
                        End If
                    Else
                        TGross = 0.0
                    End If
                    If IsDBNull(RsInv.Fields("Roundedoff").Value) = False Then
                        If Val(RsInv.Fields("Roundedoff").Value).ToString <> "" Then
                            TVatAmt = Val(RsInv.Fields("Roundedoff").Value).ToString
                        Else
                            TVatAmt = 0.0
                        End If
                    Else
                        TVatAmt = 0.0
                    End If
                    ' RSale is the gross minus its previous rounded-off amount. For gross 1000.40
                    ' with rounded-off 0.40, RSale is 1000.
                    RSale = Val(TGross) - Val(TVatAmt)

                    ' This row's freight is added on top. With RSale 1000 and freight 250.00,
                    ' RTdiff is 1250.
                    RTdiff = Val(RSale) + Val(.MSHFlexGrid1.TextMatrix(I, 8))

                    ' Fix drops the fraction, and the half-step adjustments that follow leave a
                    ' whole number in Roundoff. For RTdiff 1250 it stays 1250.
                    Roundoff = Fix(Val(RTdiff))

                    Roundoff = Roundoff + 0.5
                    If Roundoff > RTdiff Then Roundoff = Roundoff - 0.5 Else If Roundoff < RTdiff Then Roundoff = Roundoff + 0.5
                    GrRoff = Roundoff
                    ' ROFF is the gap between the whole-number gross and the exact total. It is
                    ' kept to two decimals so that Gross minus Roundedoff gives back RSale plus
                    ' freight.
                    ROFF = Val(Roundoff) - Val(RTdiff)
                    ROFF = Format(Val(ROFF), "########0.00")

                    ' The invoice's freight grows by this row's freight. Stored freight 0 plus 250
                    ' gives 250.
                    TotFreight = Val(TFrieght) + Val(.MSHFlexGrid1.TextMatrix(I, 8))

                    ' Transport, LR number, permit, dates and cases are copied onto the invoice
                    ' only when the grid cell is non-empty.
                    If .MSHFlexGrid1.TextMatrix(I, 3) <> "" Then RsInv.Fields("Transport").Value = .MSHFlexGrid1.TextMatrix(I, 3)
                    If .MSHFlexGrid1.TextMatrix(I, 5) <> "" Then RsInv.Fields("Lrno").Value = .MSHFlexGrid1.TextMatrix(I, 5)
                    If .MSHFlexGrid1.TextMatrix(I, 4) <> "" Then RsInv.Fields("Permitno").Value = .MSHFlexGrid1.TextMatrix(I, 4)
                    If .MSHFlexGrid1.TextMatrix(I, 6) <> "" Then RsInv.Fields("LRdate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 6)), "dd/MM/yyyy")
                    If .MSHFlexGrid1.TextMatrix(I, 7) <> "" Then RsInv.Fields("Duedate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 7)), "dd/MM/yyyy")
                    If .MSHFlexGrid1.TextMatrix(I, 9) <> "" Then RsInv.Fields("nofcases").Value = .MSHFlexGrid1.TextMatrix(I, 9)
                    ' The new freight, the whole-number gross and its rounded-off gap replace the
                    ' invoice's stored values.
                    RsInv.Fields("Frieght").Value = Val(TotFreight)
                    RsInv.Fields("Gross").Value = Val(GrRoff)
                    RsInv.Fields("Roundedoff").Value = Val(ROFF)
                    ' UpdateBatch with 1 saves just the current invoice record.
                    RsInv.UpdateBatch(1)

                End If
                ' RsInv is closed on every pass so the next row can reopen it on either invoice
                ' table.
                If RsInv Is Nothing = False Then RsInv.Close()
            Next
            ''LR
            Dim Rs As New ADODB.Recordset
            Noofitem = 0
            ' The [LR] header for the serial is read to decide between inserting a new row and
            ' changing the existing one.
            SQLquery1 = "Select * from [LR] where Sno = " & Val(.Text1.Text) & ""
            Rs.Open(SQLquery1, G_Con, 3, 2)
            Noofitem = Rs.RecordCount
            ' When there is no header yet, a new row is added and given the serial. An existing
            ' header keeps its Sno.
            If Noofitem = 0 Then Rs.AddNew()
            If Noofitem = 0 Then Rs.Fields("Sno").Value = .Text1.Text
            ' The serial date is written only when MaskEdBox1 is not blank.
            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then Rs.Fields("Sdate").Value = .MaskEdBox1.Text
            ' Noofitems takes the Label12 row count.
            Rs.Fields("Noofitems").Value = Val(.Label12.Text)
            If Noofitem = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(1)
            End If
            ' The log action and the code argument both follow the Command2 caption without its
            ' ampersand. Accept logs "Lorry Entry" with 1, and anything else logs "Lorry Edit"
            ' with 2, together with the summed freight.
            Call WriteUserlog_Thread(IIf(.Command2.Text.Replace("&", "") = "Accept", "Lorry Entry", "Lorry Edit"), .Text1.Text, "LRDISPATCH", Val(TotLRFreight), "", "", "", "", Nothing, IIf(.Command2.Text.Replace("&", "") = "Accept", 1, 2), 0)

            ' Only a new entry moves on to a fresh serial. A modified LR stays on screen under its
            ' own number.
            If .Command2.Text = "&Accept" Then .Text1.Text = SKP_NewIntTempNo("Sno", "[LR]")
            .Text1.Focus()
        End With
        ' Locals are reset once the save is done.
        TotFreight = 0.0 : RSale = 0.0 : RTdiff = 0.0 : TFrieght = 0.0 : TGross = 0.0 : TVatAmt = 0.0 : ROFF = 0.0 : GrRoff = 0.0 : Roundoff = 0 : I = 0 : freight = 0.0 : SInvno = Nothing : Stype = Nothing : Noofitem = 0 : K = Nothing : RsInv = Nothing : selectcmdsale = Nothing : selectcmdTransferout = Nothing

        Exit Sub
' The handler resumes at the statement after the one that failed.
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks the header, asks for confirmation, and then saves the same way as
    ''' Sk_AcceptPrintinvLrSno: old LRdetail rows are undone and deleted, grid rows are written and
    ''' applied to their invoices, and the [LR] header is inserted or updated.
    ''' </summary>
    Public Sub Sk_AcceptSinvLrSno()
        Dim K As MsgBoxResult
        Dim TotLRFreight As Double
        On Error GoTo ERR1
        Dim TotFreight As Double
        Dim RSale As Double
        Dim RTdiff As Double
        Dim TFrieght As Double
        Dim TGross As Double
        Dim TVatAmt As Double
        Dim ROFF As Double
        Dim GrRoff As Double
        Dim Roundoff As Integer
        Dim I As Integer
        Dim freight As Double
        Dim SInvno As String = String.Empty
        Dim Stype As String = String.Empty
        Dim Noofitem As Integer
        Dim RsInv As New ADODB.Recordset
        Dim selectcmdsale As String = String.Empty
        Dim selectcmdTransferout As String = String.Empty

        With SK_frmSInvLrNo
            ' The serial must be non-empty and non-zero, and the serial date must be filled in.
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .Text1.Focus() : Exit Sub
            End If
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Serial Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus() : Exit Sub
            End If
            If .Text1.Text = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus() : Exit Sub
            End If
            ' Label12 has to show at least one grid row before anything is saved.
            If Val(.Label12.Text) = 0 Then
                MsgBox("Please Enter Detail ???", MsgBoxStyle.Information)
                .txtinvtype.Focus() : Exit Sub
            End If
            ' The prompt depends on the Command2 caption that Sk_GetSInvLrsno sets: "&Accept" for
            ' a new serial and "&Modify" for one that exists.
            If .Command2.Text = "&Accept" Then
                K = MsgBox("Accept ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            ElseIf .Command2.Text = "&Modify" Then
                K = MsgBox("Modify ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            End If
            ' Only a Yes answer runs the save. Any other answer leaves the database and form as
            ' they are.
            If K = MsgBoxResult.Yes Then
                ''LR Type In Detail
                Dim RsItem As New ADODB.Recordset
                Dim SQLquery1 As String = String.Empty
                ' As in the print variant, the earlier detail rows are undone on their invoices
                ' and deleted before the grid is written.
                SQLquery1 = "Select * from [LRdetail] where Sno = " & Val(.Text1.Text) & ""
                RsItem.Open(SQLquery1, G_Con, 3, 2)
                Noofitem = RsItem.RecordCount
                If Noofitem > 0 Then
                    While (RsItem.EOF = False)
                        If IsDBNull(RsItem.Fields("Type").Value) = True Then Stype = "" Else Stype = RsItem.Fields("Type").Value
                        SInvno = RsItem.Fields("Invno").Value
                        freight = RsItem.Fields("Frieght").Value
                        Call Sk_UpdateInvoice(SInvno, Stype, freight)
                        RsItem.Delete(1)
                        RsItem.MoveNext()
                    End While

                End If
                If RsItem Is Nothing = False Then RsItem.Close()
                ' Each grid row becomes an LRdetail row and, when its invoice is found, changes
                ' that invoice's freight, gross and rounded-off amount.
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    Dim RsDetail As New ADODB.Recordset
                    SQLquery1 = "Select * from [LRdetail] where Sno = " & Val(.Text1.Text) & ""
                    RsDetail.Open(SQLquery1, G_Con, 3, 2)
                    RsDetail.AddNew()
                    RsDetail.Fields("Sno").Value = .Text1.Text
                    If .MSHFlexGrid1.TextMatrix(I, 1).Trim <> "" Then RsDetail.Fields("Invno").Value = .MSHFlexGrid1.TextMatrix(I, 1).Trim
                    If .MSHFlexGrid1.TextMatrix(I, 3).Trim <> "" Then RsDetail.Fields("Transport").Value = .MSHFlexGrid1.TextMatrix(I, 3)
                    If .MSHFlexGrid1.TextMatrix(I, 5).Trim <> "" Then RsDetail.Fields("LRno").Value = .MSHFlexGrid1.TextMatrix(I, 5)
                    If .MSHFlexGrid1.TextMatrix(I, 4).Trim <> "" Then RsDetail.Fields("permitno").Value = .MSHFlexGrid1.TextMatrix(I, 4)
                    If .MSHFlexGrid1.TextMatrix(I, 6).Trim <> "" Then RsDetail.Fields("LRdate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 6)), "dd/MM/yyyy")
                    If .MSHFlexGrid1.TextMatrix(I, 7).Trim <> "" Then RsDetail.Fields("Duedate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 7)), "dd/MM/yyyy")
                    If .MSHFlexGrid1.TextMatrix(I, 8).Trim <> "" Then RsDetail.Fields("Frieght").Value = Val(.MSHFlexGrid1.TextMatrix(I, 8))

                    TotLRFreight = TotLRFreight + Val(.MSHFlexGrid1.TextMatrix(I, 8))

                    If .MSHFlexGrid1.TextMatrix(I, 9).Trim <> "" Then RsDetail.Fields("nofcases").Value = Val(.MSHFlexGrid1.TextMatrix(I, 9))
                    SInvno = .MSHFlexGrid1.TextMatrix(I, 1).Trim

                    If .MSHFlexGrid1.TextMatrix(I, 0).ToUpper = "SALE" Then
                        RsDetail.Fields("Type").Value = "SALE"
                        selectcmdsale = "Select * From Sale Where Invno = '" & Replace(SInvno.Trim, "'", "''") & "'"
                        RsInv.Open(selectcmdsale, G_Con, 3, 2)
                    End If

                    If .MSHFlexGrid1.TextMatrix(I, 0).ToUpper = "TRANSFEROUT" Then
                        RsDetail.Fields("Type").Value = "TOUT"
                        selectcmdTransferout = "Select * From Transferout Where Invno = '" & Replace(SInvno.Trim, "'", "''") & "'"
                        RsInv.Open(selectcmdTransferout, G_Con, 3, 2)
                    End If

                    RsDetail.Update()

                    Roundoff = RsInv.RecordCount
                    If Roundoff > 0 Then

                        If IsDBNull(RsInv.Fields("Frieght").Value) = False Then
                            If Val(RsInv.Fields("Frieght").Value).ToString <> "" Then
                                TFrieght = Val(RsInv.Fields("Frieght").Value).ToString
                            Else
                                TFrieght = 0.0
                            End If
                        Else
                            TFrieght = 0.0
                        End If
                        If IsDBNull(RsInv.Fields("Gross").Value) = False Then
                            If Val(RsInv.Fields("Gross").Value).ToString <> "" Then

                                TGross = Val(RsInv.Fields("Gross").Value).ToString
                            Else
                                TGross = 0.0
                            End If
                        Else
                            TGross = 0.0
                        End If
                        If IsDBNull(RsInv.Fields("Roundedoff").Value) = False Then
                            If Val(RsInv.Fields("Roundedoff").Value).ToString <> "" Then
                                TVatAmt = Val(RsInv.Fields("Roundedoff").Value).ToString
                            Else
                                TVatAmt = 0.0
                            End If
                        Else
                            TVatAmt = 0.0
                        End If
                        ' Gross less rounded-off plus this row's freight is rounded to a whole
                        ' gross. Gross 1000.40 with 0.40 rounded-off and 250 freight gives Gross
                        ' 1250 and Roundedoff 0.
                        RSale = Val(TGross) - Val(TVatAmt)

                        RTdiff = Val(RSale) + Val(.MSHFlexGrid1.TextMatrix(I, 8))

                        Roundoff = Fix(Val(RTdiff))

                        Roundoff = Roundoff + 0.5
                        If Roundoff > RTdiff Then Roundoff = Roundoff - 0.5 Else If Roundoff < RTdiff Then Roundoff = Roundoff + 0.5
                        GrRoff = Roundoff
                        ROFF = Val(Roundoff) - Val(RTdiff)
                        ROFF = Format(Val(ROFF), "########0.00")

                        ' The invoice's freight is its stored freight plus this row's freight.
                        TotFreight = Val(TFrieght) + Val(.MSHFlexGrid1.TextMatrix(I, 8))

                        If .MSHFlexGrid1.TextMatrix(I, 3) <> "" Then RsInv.Fields("Transport").Value = .MSHFlexGrid1.TextMatrix(I, 3)
                        If .MSHFlexGrid1.TextMatrix(I, 5) <> "" Then RsInv.Fields("Lrno").Value = .MSHFlexGrid1.TextMatrix(I, 5)
                        If .MSHFlexGrid1.TextMatrix(I, 4) <> "" Then RsInv.Fields("Permitno").Value = .MSHFlexGrid1.TextMatrix(I, 4)
                        If .MSHFlexGrid1.TextMatrix(I, 6) <> "" Then RsInv.Fields("LRdate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 6)), "dd/MM/yyyy")
                        If .MSHFlexGrid1.TextMatrix(I, 7) <> "" Then RsInv.Fields("Duedate").Value = Format(CDate(.MSHFlexGrid1.TextMatrix(I, 7)), "dd/MM/yyyy")
                        If .MSHFlexGrid1.TextMatrix(I, 9) <> "" Then RsInv.Fields("nofcases").Value = .MSHFlexGrid1.TextMatrix(I, 9)
                        RsInv.Fields("Frieght").Value = Val(TotFreight)
                        RsInv.Fields("Gross").Value = Val(GrRoff)
                        RsInv.Fields("Roundedoff").Value = Val(ROFF)
                        ' Only the current invoice record is saved.
                        RsInv.UpdateBatch(1)

                    End If
                    If RsInv Is Nothing = False Then RsInv.Close()
                Next
                ''LR
                Dim Rs As New ADODB.Recordset
                ' The header row is written under the same insert-or-update rule as in
                ' Sk_AcceptPrintinvLrSno.
                Noofitem = 0
                SQLquery1 = "Select * from [LR] where Sno = " & Val(.Text1.Text) & ""
                Rs.Open(SQLquery1, G_Con, 3, 2)
                Noofitem = Rs.RecordCount
                If Noofitem = 0 Then Rs.AddNew()
                If Noofitem = 0 Then Rs.Fields("Sno").Value = .Text1.Text
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then Rs.Fields("Sdate").Value = .MaskEdBox1.Text
                Rs.Fields("Noofitems").Value = Val(.Label12.Text)
                If Noofitem = 0 Then
                    Rs.Update()
                Else
                    Rs.UpdateBatch(1)
                End If
                ' The log call matches the print variant: Accept is logged as entry with code 1,
                ' Modify as edit with code 2.
                Call WriteUserlog_Thread(IIf(.Command2.Text.Replace("&", "") = "Accept", "Lorry Entry", "Lorry Edit"), .Text1.Text, "LRDISPATCH", Val(TotLRFreight), "", "", "", "", Nothing, IIf(.Command2.Text.Replace("&", "") = "Accept", 1, 2), 0)

                ' A fresh serial is issued only after a new entry.
                If .Command2.Text = "&Accept" Then .Text1.Text = SKP_NewIntTempNo("Sno", "[LR]")
                .Text1.Focus()
            End If
        End With
        ' Locals are reset once the save is done.
        TotFreight = 0.0 : RSale = 0.0 : RTdiff = 0.0 : TFrieght = 0.0 : TGross = 0.0 : TVatAmt = 0.0 : ROFF = 0.0 : GrRoff = 0.0 : Roundoff = 0 : I = 0 : freight = 0.0 : SInvno = Nothing : Stype = Nothing : Noofitem = 0 : K = Nothing : RsInv = Nothing : selectcmdsale = Nothing : selectcmdTransferout = Nothing

        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Deletes the LR under the serial in Text1. Each detail row is undone on its invoice through
    ''' Sk_UpdateInvoice and removed, then the [LR] header is removed and the deletion is logged.
    ''' Errors are not trapped here.
    ''' </summary>
    Public Sub Sk_DeleteSInvLrSno()
        Dim SInvNo As String = String.Empty
        Dim Stype As String = String.Empty
        Dim SQLQuery As String = String.Empty
        Dim TagR As Integer
        Dim freight As Double
        Dim Tfreight As Double
        Dim cnfrm As Boolean = False
        With SK_frmSInvLrNo
            Dim Rs As New ADODB.Recordset
            ' The serial is matched through Val(Sno) in the SQL, compared with the Text1 text
            ' given as a quoted literal.
            SQLQuery = "Select * from [LRdetail] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs.Open(SQLQuery, G_Con, 3, 2)
            TagR = Rs.RecordCount
            If TagR > 0 Then
                ' Each stored detail row takes its freight back off its invoice before the row is
                ' deleted, the same replay the accept routines use.
                While (Rs.EOF = False)
                    If IsDBNull(Rs.Fields("Type").Value) = True Then Stype = "" Else Stype = Rs.Fields("Type").Value
                    SInvNo = Rs.Fields("Invno").Value
                    freight = Rs.Fields("Frieght").Value
                    ' Tfreight totals the removed freight for the log entry.
                    Tfreight = Tfreight + Val(freight)
                    Call Sk_UpdateInvoice(SInvNo, Stype, freight)
                    Rs.Delete(1)
                    Rs.MoveNext()
                End While
            End If
            TagR = 0
            Dim Rs1 As New ADODB.Recordset
            ' The header is read separately because it decides whether a deletion is logged.
            SQLQuery = "Select * from [LR] where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs1.Open(SQLQuery, G_Con, 3, 2)
            TagR = Rs1.RecordCount
            If TagR > 0 Then
                ' Only the current (first) header row is removed.
                Rs1.Delete(1)
                cnfrm = True
            End If
            ' The deletion is logged with code 3 and the removed freight total, and only when a
            ' header existed.
            If (cnfrm = True) Then
                Call WriteUserlog_Thread("Lorry Delete", .Text1.Text, "LRDISPATCH", Val(Tfreight), "", "", "", "", Nothing, 3, 0)
            End If
            .Text1.Text = ""
            ' The form moves to a fresh serial after the deletion.
            .Text1.Text = SKP_NewIntTempNo("Sno", "[LR]")
            .Text1.Focus()
            ' The detail recordset is closed after the form has been reset.
            SQLQuery = Nothing : If Rs Is Nothing = False Then Rs.Close()
            Rs = Nothing
        End With
        SInvNo = Nothing : Stype = Nothing : TagR = 0 : freight = 0.0 : cnfrm = False
    End Sub
    ''' <summary>
    ''' Loads a saved LR by the serial in Text1. The grid is rebuilt from LRdetail, the header date
    ''' and count come from [LR], and the button captions switch between the Accept and Modify modes
    ''' that the save routines read.
    ''' </summary>
    Public Sub Sk_GetSInvLrsno()
        On Error Resume Next
        Dim RTag As Integer
        Dim Tagr As Integer
        Dim Stype As String = String.Empty
        With SK_frmSInvLrNo
            ' The grid is emptied and the entry fields are cleared so only the saved rows show.
            Sk_ResizeInvLrNoGrid()
            .Text6.Text = "" : .Text5.Text = "" : .txtinvtype.Text = "" : .txtinvno.Text = "" : .Text4.Text = "" : .Text2.Text = "" : .txtprmitno.Text = "" : .txtNoofcases.Text = ""
            ' Today's date is the default for MaskEdBox1. It is replaced below if a header exists.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            Dim Rs1 As New ADODB.Recordset
            Dim SQLquery1 As String = String.Empty
            ' Two joins combined with UNION ALL fetch each detail row together with nofcases from
            ' whichever invoice table holds its invoice number. A row whose invoice is in neither
            ' table is not returned.
            SQLquery1 = "Select LRdetail.*,sale.nofcases from [LRdetail] inner join sale on lrdetail.invno=sale.invno" & " where val(LRdetail.Sno) = '" & Replace(.Text1.Text, "'", "''") & "' union all  Select LRdetail.*,transferout.nofcases from [LRdetail] inner join transferout on lrdetail.invno=transferout.invno" & " where val(LRdetail.Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs1.Open(SQLquery1, G_Con, 3, 2)
            Tagr = Rs1.RecordCount
            If Tagr > 0 Then
                Do While Not Rs1.EOF
                    RTag = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = RTag + 1
                    ' Any non-null Type is shown as "Sale" first and then changed to "Transferout"
                    ' when the code is TOUT. Sk_DuplicateLRInvno compares types
                    ' case-insensitively, so "Sale" still matches a typed "SALE".
                    If IsDBNull(Rs1.Fields("Type").Value) = True Then Stype = "" Else Stype = "SALE"
                    If Stype = "SALE" Then
                        .MSHFlexGrid1.TextMatrix(RTag, 0) = "Sale"
                    Else
                        .MSHFlexGrid1.TextMatrix(RTag, 0) = ""
                    End If
                    If Rs1.Fields("Type").Value.ToString = "TOUT" Then .MSHFlexGrid1.TextMatrix(RTag, 0) = "Transferout"
                    .MSHFlexGrid1.TextMatrix(RTag, 1) = Rs1.Fields("Invno").Value
                    ' The invoice date is not stored in LRdetail and is looked up from the invoice
                    ' table for each row.
                    .MSHFlexGrid1.TextMatrix(RTag, 2) = Sk_InVnoInvdate(Rs1.Fields("Invno").Value, Rs1.Fields("Type").Value)
                    If IsDBNull(Rs1.Fields("Transport").Value) = False Then .MSHFlexGrid1.TextMatrix(RTag, 3) = Rs1.Fields("Transport").Value Else .MSHFlexGrid1.TextMatrix(RTag, 3) = ""
                    If IsDBNull(Rs1.Fields("LRno").Value) = False Then .MSHFlexGrid1.TextMatrix(RTag, 5) = Rs1.Fields("LRno").Value Else .MSHFlexGrid1.TextMatrix(RTag, 5) = ""
                    If IsDBNull(Rs1.Fields("Permitno").Value) = False Then .MSHFlexGrid1.TextMatrix(RTag, 4) = Rs1.Fields("Permitno").Value Else .MSHFlexGrid1.TextMatrix(RTag, 4) = ""
                    If IsDBNull(Rs1.Fields("LRdate").Value) = True Then .MSHFlexGrid1.TextMatrix(RTag, 6) = "" Else .MSHFlexGrid1.TextMatrix(RTag, 6) = Format(CDate(Rs1.Fields("LRdate").Value), "dd/MM/yyyy")
                    If IsDBNull(Rs1.Fields("Duedate").Value) = True Then .MSHFlexGrid1.TextMatrix(RTag, 7) = "" Else .MSHFlexGrid1.TextMatrix(RTag, 7) = Format(CDate(Rs1.Fields("Duedate").Value), "dd/MM/yyyy")
                    ' Freight gets the same two-decimal text form that Sk_FillInvLrNoGrid writes.
                    .MSHFlexGrid1.TextMatrix(RTag, 8) = Format(Val(Rs1.Fields("Frieght").Value.ToString), "########0.00")
                    ' The case count comes from the joined invoice table, not from LRdetail.
                    If IsDBNull(Rs1.Fields("nofcases").Value) = False Then .MSHFlexGrid1.TextMatrix(RTag, 9) = Rs1.Fields("nofcases").Value Else .MSHFlexGrid1.TextMatrix(RTag, 9) = ""
                    Rs1.MoveNext()
                Loop
            End If
            ' Row 0 is kept as the fixed header once data rows exist.
            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
            Tagr = 0
            Dim RsSno As New ADODB.Recordset
            ' The header row supplies the serial date and the stored row count.
            SQLquery1 = "Select * from [LR] where Sno = " & Val(.Text1.Text) & ""
            RsSno.Open(SQLquery1, G_Con, 3, 2)
            Tagr = RsSno.RecordCount
            ' The count starts at 0, so a serial with no header reads as empty.
            .Label12.Text = 0
            If Tagr > 0 Then
                If IsDBNull(RsSno.Fields("Sdate").Value) = True Then .MaskEdBox1.Text = "" Else .MaskEdBox1.Text = Format(CDate(RsSno.Fields("Sdate").Value), "dd/MM/yyyy")
                .Label12.Text = RsSno.Fields("noofitems").Value
                ' An existing header puts both buttons in Modify mode. The save routines then ask
                ' "Modify", log an edit and keep the serial.
                .Command2.Text = "&Modify"
                .BtnAcceptPrint.Text = "&Modify Print"
            Else
                ' A serial with no header is treated as a new entry.
                .Command2.Text = "&Accept"
                .BtnAcceptPrint.Text = "&Accept Print"
            End If
            If Rs1 Is Nothing = False Then Rs1.Close()
            Rs1 = Nothing
            If RsSno Is Nothing = False Then RsSno.Close()
            RsSno = Nothing
            Stype = Nothing : SQLquery1 = Nothing
        End With
        RTag = 0 : Tagr = 0
    End Sub
    ''' <summary>
    ''' Returns True when a grid row has the same type and invoice number as txtinvtype and
    ''' txtinvno. Both comparisons ignore case but not surrounding spaces.
    ''' </summary>
    Public Function Sk_DuplicateLRInvno() As Boolean
        On Error Resume Next
        Dim cInvNo As String = String.Empty
        Dim cInvType As String = String.Empty
        Dim RowNo As Integer
        With SK_frmSInvLrNo
            Sk_DuplicateLRInvno = False
            For RowNo = 1 To .MSHFlexGrid1.Rows - 1
                cInvType = .MSHFlexGrid1.TextMatrix(RowNo, 0)
                cInvNo = .MSHFlexGrid1.TextMatrix(RowNo, 1)
                ' The search stops at the first match. An empty grid leaves the result False.
                If cInvType.ToUpper = .txtinvtype.Text.ToUpper And cInvNo.ToUpper = .txtinvno.Text.ToUpper Then Sk_DuplicateLRInvno = True : Exit For
            Next
        End With
        cInvNo = Nothing : cInvType = Nothing : RowNo = 0
    End Function
    ''' <summary>
    ''' Returns True when the trimmed LR number in Text2 matches grid column 5 in any row, ignoring
    ''' case.
    ''' </summary>
    Public Function Sk_DuplicateLRno() As Boolean
        On Error Resume Next
        Dim cInvNo As String = String.Empty
        Dim RowNo As Integer
        With SK_frmSInvLrNo
            Sk_DuplicateLRno = False
            For RowNo = 1 To .MSHFlexGrid1.Rows - 1
                cInvNo = .MSHFlexGrid1.TextMatrix(RowNo, 5).Trim
                ' Both sides are trimmed before comparing, so "LR 5 " and "lr 5" are the same.
                If cInvNo.ToUpper = .Text2.Text.Trim.ToUpper Then Sk_DuplicateLRno = True : Exit For
            Next
        End With
        RowNo = 0 : cInvNo = Nothing

    End Function
    ''' <summary>
    ''' Returns True when the trimmed permit number in txtprmitno matches grid column 4 in any row,
    ''' ignoring case.
    ''' </summary>
    Public Function Sk_DuplicatePermitNo() As Boolean
        On Error Resume Next
        Dim cPermitNo As String = String.Empty
        Dim RowNo As Integer
        With SK_frmSInvLrNo
            Sk_DuplicatePermitNo = False
            For RowNo = 1 To .MSHFlexGrid1.Rows - 1
                cPermitNo = .MSHFlexGrid1.TextMatrix(RowNo, 4).Trim
                ' The first match ends the search.
                If cPermitNo.ToUpper = .txtprmitno.Text.Trim.ToUpper Then Sk_DuplicatePermitNo = True : Exit For
            Next
        End With
        RowNo = 0 : cPermitNo = Nothing
    End Function
    ''' <summary>
    ''' Returns the dd/MM/yyyy invoice date for an invoice number and a type code of SALE or TOUT.
    ''' The return is Nothing when the type matches neither or no record is found.
    ''' </summary>
    Public Function Sk_InVnoInvdate(ByVal P_Inv As String, ByVal P_Type As String)
        On Error Resume Next
        Dim RTag As Integer
        Dim SQLquery As String = String.Empty
        Dim Rs1 As New ADODB.Recordset
        ' Type codes are the stored LRdetail codes. Transfer-outs use TOUT here, not the
        ' TRANSFEROUT text typed on the form.
        If P_Type.Trim.ToUpper = "SALE" Then
            SQLquery = "Select * From Sale Where Invno = '" & Replace(P_Inv, "'", "''") & "'"
            ' Lock type -1 leaves the lock unspecified, since the record is only read.
            Rs1.Open(SQLquery, G_Con, 3, -1)
        ElseIf P_Type.Trim.ToUpper = "TOUT" Then
            SQLquery = "Select * From Transferout Where Invno = '" & Replace(P_Inv, "'", "''") & "'"
            Rs1.Open(SQLquery, G_Con, 3, -1)
        End If

        RTag = Rs1.RecordCount
        ' Only the first matching record's Invdate is used.
        If RTag > 0 Then Sk_InVnoInvdate = Format(CDate(Rs1.Fields("Invdate").Value), "dd/MM/yyyy")

        If Rs1 Is Nothing = False Then Rs1.Close()
        SQLquery = Nothing : RTag = 0
        Rs1 = Nothing
    End Function

    ''' <summary>
    ''' Undoes one saved detail row on its invoice. The row's freight is taken off the invoice
    ''' freight and off the gross, the gross is rounded again, and the LR fields are cleared. It
    ''' returns no value.
    ''' </summary>
    Public Function Sk_UpdateInvoice(ByRef P_Inv As String, ByRef P_Type As String, ByRef P_Freight As Double)
        On Error Resume Next
        Dim K As Object
        Dim ROFF As Double
        Dim GrRoff As Double
        Dim RSale As Double
        Dim RTdiff As Double
        Dim TGross As Double
        Dim TFrieght As Double
        Dim TVatAmt As Double
        Dim TotFreight As Double
        Dim Roundoff As Integer
        Dim Rs As New ADODB.Recordset
        Dim SQLquery As String = String.Empty
        Dim selectcmd As String = String.Empty
        ' Type codes SALE and TOUT choose the table. Any other code opens nothing, and the invoice
        ' is left as it is.
        If P_Type.ToString.Trim.ToUpper = "SALE" Then
            SQLquery = "Select * From Sale Where Invno = '" & Replace(P_Inv, "'", "''") & "'"
            Rs.Open(SQLquery, G_Con, 3, 2)
        ElseIf P_Type.ToString.Trim.ToUpper = "TOUT" Then
            selectcmd = "Select * From Transferout Where Invno = '" & Replace(P_Inv, "'", "''") & "'"
            Rs.Open(selectcmd, G_Con, 3, 2)
        End If
        ' Roundoff holds the record count until it is reused for the rounded gross.
        Roundoff = Rs.RecordCount
        If Roundoff > 0 Then

            ' Null or empty freight, gross and rounded-off values count as zero.
            If IsDBNull(Rs.Fields("Frieght").Value) = False Then
                If Rs.Fields("Frieght").Value.ToString <> "" Then
                    TFrieght = Rs.Fields("Frieght").Value
                Else
                    TFrieght = 0.0
                End If
            Else
                TFrieght = 0.0
            End If
            If IsDBNull(Rs.Fields("Gross").Value) = False Then
                If Rs.Fields("Gross").Value.ToString <> "" Then

                    TGross = Rs.Fields("Gross").Value
                Else
                    TGross = 0.0
                End If
            Else
                TGross = 0.0
            End If
            If IsDBNull(Rs.Fields("Roundedoff").Value) = False Then
                If Rs.Fields("Roundedoff").Value.ToString <> "" Then
                    TVatAmt = Rs.Fields("Roundedoff").Value
                Else
                    TVatAmt = 0.0
                End If
            Else
                TVatAmt = 0.0
            End If
            ' RSale recovers the exact amount behind the stored whole-number gross.
            RSale = Val(TGross) - Val(TVatAmt)
            ' The invoice freight drops by the removed row's freight. Stored 250 less 250 gives 0.
            TotFreight = Val(TFrieght) - Val(P_Freight)
            ' Taking the freight off the exact amount reverses the accept step. Gross 1250 with 0
            ' rounded-off and freight 250 gives RTdiff 1000.
            RTdiff = Val(RSale) - Val(P_Freight)
            ' The same half-step rounding as in the accept routines gives a whole gross. For 1000
            ' it stays 1000 and ROFF becomes 0.
            Roundoff = Fix(Val(RTdiff))
            Roundoff = Roundoff + 0.5
            If Roundoff > RTdiff Then Roundoff = Roundoff - 0.5 Else If Roundoff < RTdiff Then Roundoff = Roundoff + 0.5
            GrRoff = Roundoff
            ROFF = Val(Roundoff) - Val(RTdiff)
            ROFF = Format(Val(ROFF), "########0.00")

            ' Freight, whole-number gross and rounded-off gap replace the invoice's values.
            Rs.Fields("Frieght").Value = Val(TotFreight)
            Rs.Fields("Gross").Value = Val(GrRoff)
            Rs.Fields("Roundedoff").Value = Val(ROFF)

            ' LR number, LR date, due date, cases and transport are set to null, so the invoice no
            ' longer carries the LR's details. The permit number is not cleared.
            Rs.Fields("Lrno").Value = DBNull.Value
            Rs.Fields("Lrdate").Value = DBNull.Value
            Rs.Fields("duedate").Value = DBNull.Value
            Rs.Fields("nofcases").Value = DBNull.Value
            Rs.Fields("transport").Value = DBNull.Value

            ' Only the current invoice record is saved.
            Rs.UpdateBatch(1)
        End If
        ROFF = 0.0 : GrRoff = 0.0 : RSale = 0.0 : RTdiff = 0.0 : TGross = 0.0 : TFrieght = 0.0 : TVatAmt = 0.0 : TotFreight = 0.0 : Roundoff = 0 : SQLquery = Nothing : selectcmd = Nothing
        K = Nothing
        Rs = Nothing
    End Function

    ''' <summary>
    ''' Builds the next code for a prefix by taking the highest number after the prefix in field
    ''' P_Fd of table P_Tbl and adding one. With stored values LR7 and LR12 and prefix "LR", the
    ''' result is "LR13". When nothing matches, it is "LR1".
    ''' </summary>
    Public Function SKP_NewLRNo(ByRef P_Prefix As String, ByRef P_Fd As String, ByRef P_Tbl As String)
        On Error Resume Next
        Dim NewFd As String = String.Empty
        Dim Fld As Integer
        Dim Rsnum As String = String.Empty
        Dim InPrefx As String = String.Empty
        Dim SQuery As String = String.Empty
        InPrefx = P_Prefix
        ' The LIKE pattern keeps only values that start with the prefix.
        NewFd = InPrefx & "%"
        ' Fld is where the number starts. For the two-character prefix "LR" it is 3, so Mid reads
        ' "12" from "LR12".
        Fld = InPrefx.Trim.Length + 1
        Dim Con1 As New ADODB.Connection
        ' A separate connection is opened from the G_Con connection string just for this query.
        Con1.Open(G_Con.ConnectionString, , , -1)
        Dim Rs As New ADODB.Recordset
        ' Val and Mid run inside the SQL, so numbers are compared as numbers. "LR12" beats "LR7"
        ' even though it sorts lower as text.
        SQuery = "Select Max(Val(Mid(" & P_Fd & "," & Fld & "))) from " & P_Tbl & " Where " _
                 & P_Fd & " Like '" & Replace(NewFd, "'", "''") & "'"
        Rs.Open(SQuery, Con1, 3, -1)
        If Rs.Fields(0).Value.ToString <> "" Then Rsnum = Rs.Fields(0).Value
        ' A maximum of zero or none starts numbering at 1.
        If Val(Rsnum) = 0 Then
            Rsnum = 1
        Else
            Rsnum = Rsnum + 1
        End If
        ' The prefix is put back in front of the new number.
        SKP_NewLRNo = P_Prefix & Rsnum
        If Rs Is Nothing = False Then Rs.Close()
        Rs = Nothing
        ' The extra connection is closed only when its state shows it open.
        If Con1.State = 1 Then Con1.Close()
        Con1 = Nothing
        Rsnum = Nothing : Fld = 0 : NewFd = Nothing : InPrefx = Nothing : SQuery = Nothing
    End Function


    ''' <summary>
    ''' Returns True when txtinvno is already on this LR, either as invoice number in grid column 1
    ''' (of any type) or in a saved LRdetail row for the serial in Text1. The grid is checked first.
    ''' </summary>
    Public Function Sk_ValidInvoice(ByRef TXT As Object) As Boolean
        On Error Resume Next
        Dim TCount As Integer
        Dim cInvNo As String = String.Empty
        Dim Fld As Integer
        Dim J As Integer
        Dim ChkCon As ADODB.Connection
        Dim ChkRs As ADODB.Recordset
        Dim ChkSQuery As String = String.Empty
        With SK_frmSInvLrNo
            Sk_ValidInvoice = False
            ' Fld acts only as a flag here. It stays 5 unless the grid already holds the number,
            ' which sets it to 0 and skips the database check.
            Fld = 5
            For J = 1 To .MSHFlexGrid1.Rows - 1
                cInvNo = .MSHFlexGrid1.TextMatrix(J, 1).Trim
                ' The match ignores case and surrounding spaces.
                If cInvNo.Trim.ToUpper = .txtinvno.Text.Trim.ToUpper Then Sk_ValidInvoice = True : Fld = 0 : Exit For
            Next
            ' The database is checked only when the grid had no match.
            If Val(Fld) > 0 Then
                ChkCon = New ADODB.Connection
                ChkCon.Open(G_Con.ConnectionString, , , -1)
                ChkRs = New ADODB.Recordset
                ' The saved detail rows are searched by the serial (through Val(Sno)) and the
                ' exact invoice number, on a connection opened from the G_Con connection string.
                ChkSQuery = "Select * From Lrdetail Where Val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "' And invno = '" & Replace(.txtinvno.Text, "'", "''") & "'"
                ChkRs.Open(ChkSQuery, ChkCon, 3, -1)
                TCount = ChkRs.RecordCount
                ' One or more saved rows make the result True.
                If TCount > 0 Then Sk_ValidInvoice = True
                If ChkRs Is Nothing = False Then ChkRs.Close()
                If ChkCon.State = 1 Then ChkCon.Close()
            End If
        End With
        TCount = 0 : cInvNo = Nothing : Fld = 0 : J = 0 : ChkRs = Nothing : ChkCon = Nothing
    End Function

End Module
