''' <summary>
''' Runs the claim maintenance screen on SK_FrmClaimMaintenance through ADODB recordsets over the
''' shared connection G_Con. Product lines for a claim are built up in MSHFlexGrid1, where
''' SK_FillClaimDetailGrid adds rows and keeps the running total in Text4 and
''' SK_RemoveClaimdetailgridItem takes rows out. Sk_AcceptClaimSno writes the grid to Claimdetail
''' and the header boxes to Claim, while Sk_GetClaimSno reads both back for the number in Text1 and
''' switches Command2/Command4 between Accept and Modify captions. The purchase lookups fill the
''' purchase reference boxes from Purchase or Transferin, and Sk_ShowClaimSnogrid lists all claims
''' in MSHFlexGrid3. Every routine uses On Error Resume Next, so a failing statement is skipped and
''' the routine carries on with the next one.
''' </summary>
Module Sk_ModClaimMaintenance
    ''' <summary>
    ''' Gets a blank form ready for a new claim: today's date goes into the claim date box, a claim
    ''' number is taken from the shared numbering helper, and the detail grid is reset.
    ''' </summary>
    Sub Sk_PrepareClaimMaintenanceForm()

        On Error Resume Next

        With SK_FrmClaimMaintenance


            ' The claim date has to be set first because the numbering call on the next line
            ' receives this box's text.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            ' Passes the Claimno column, the Claim table, the connection, the new claim date and
            ' the Claimdate column to the shared helper, and puts its result in Text1.
            .Text1.Text = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Claimno", "Claim", G_Con, .MaskEdBox1.Text, "Claimdate")

            Sk_ResizeClaimDetailGrid()

        End With

    End Sub

    ''' <summary>
    ''' Resets MSHFlexGrid1 so that only the header row remains. Later routines depend on this
    ''' layout: Product Name, Claim Matter and Amount in columns 0 to 2, and the product number in
    ''' column 3.
    ''' </summary>
    Sub Sk_ResizeClaimDetailGrid()

        On Error Resume Next

        Dim I As Integer

        With SK_FrmClaimMaintenance

            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 4
            .MSHFlexGrid1.set_TextMatrix(0, 0, "Product Name")
            .MSHFlexGrid1.set_ColWidth(0, 3200)
            .MSHFlexGrid1.set_TextMatrix(0, 1, "Claim Matter")
            .MSHFlexGrid1.set_ColWidth(1, 3950)
            .MSHFlexGrid1.set_TextMatrix(0, 2, "Amount")
            .MSHFlexGrid1.set_ColWidth(2, 1500)
            .MSHFlexGrid1.set_TextMatrix(0, 3, "Pno")
            ' A width of 1 twip hides the product-number column. It still holds the value that
            ' Sk_AcceptClaimSno saves as Pno1.
            .MSHFlexGrid1.set_ColWidth(3, 1)
            .MSHFlexGrid1.FixedRows = 1

            ' Alignment 1 is left-centre and 7 is right-centre, so only the Amount column is
            ' right-aligned.
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignment(2, 7)
            .MSHFlexGrid1.set_ColAlignment(3, 1)

            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            ' After this line the grid has one row, the header. The first call to
            ' SK_FillClaimDetailGrid therefore writes to row 1.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            ' Paints every header cell with the grid's fixed-row colours, one cell at a time, by
            ' moving Row/Col onto it.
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
    ''' Looks up the purchase reference by invoice number, first in Purchase and then in Transferin,
    ''' and copies the match into the purchase fields on the form. It returns True when the box is
    ''' blank or when either table has a match, and False otherwise.
    ''' </summary>
    Function SK_ValidPurRefInvno(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean

        On Error Resume Next

        Dim RsTemp1 As ADODB.Recordset
        Dim SqlStr As String
        Dim I As Integer

        With SK_FrmClaimMaintenance

            ' A blank box counts as valid and leaves the form untouched, so the field is optional.
            If P_Nbox.Text.Trim = "" Then
                SK_ValidPurRefInvno = True
            Else

                ' The result starts as False and becomes True only when one of the two queries
                ' below returns a row.
                SK_ValidPurRefInvno = False
                RsTemp1 = New ADODB.Recordset

                SqlStr = String.Empty

                ' The match is on the trimmed invoice number, and single quotes are doubled, so an
                ' input of O'Neil is sent as O''Neil inside the string literal.
                SqlStr = "Select * From Purchase Where ltrim(rtrim(Invno)) = '" & Replace(P_Nbox.Text.Trim, "'", "''") & "'"
                RsTemp1.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                I = RsTemp1.RecordCount

                If I > 0 Then

                    ' Each field is copied only when it is not DBNull. Otherwise the box is
                    ' cleared, so no value is left over from an earlier lookup.
                    If Not IsDBNull(RsTemp1.Fields("Sno").Value) = True Then .Text6.Text = RsTemp1.Fields("Sno").Value Else .Text6.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Type").Value) = True Then .Text17.Text = RsTemp1.Fields("Type").Value Else .Text17.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Invdate").Value) = True Then .Text3.Text = Format(RsTemp1.Fields("Invdate").Value, "dd/MM/yyyy") Else .Text3.Text = ""


                    ' Text16 shows Type and Sno joined with a hyphen. For example, Type A and Sno
                    ' 15 give "A-15".
                    .Text16.Text = RsTemp1.Fields("Type").Value & "-" & RsTemp1.Fields("Sno").Value

                    If Not IsDBNull(RsTemp1.Fields("Sdate").Value) = True Then .Text15.Text = Format(RsTemp1.Fields("Sdate").Value, "dd/MM/yyyy") Else .Text15.Text = ""


                    SK_ValidPurRefInvno = True

                End If

                ' The recordset is closed before it is reused, because a recordset that is still
                ' open cannot be opened again with the next query.
                If Not RsTemp1 Is Nothing Then
                    If RsTemp1.State = 1 Then RsTemp1.Close()
                End If

                SqlStr = String.Empty
                ' Transferin is queried even when Purchase already matched. If both tables hold
                ' the invoice, the Transferin values overwrite the boxes filled above.
                SqlStr = "Select * From Transferin Where ltrim(rtrim(Invno)) = '" & Replace(P_Nbox.Text.Trim, "'", "''") & "'"
                RsTemp1.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                I = RsTemp1.RecordCount


                If I > 0 Then

                    If Not IsDBNull(RsTemp1.Fields("Sno").Value) = True Then .Text6.Text = RsTemp1.Fields("Sno").Value Else .Text6.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Type").Value) = True Then .Text17.Text = RsTemp1.Fields("Type").Value Else .Text17.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Invdate").Value) = True Then .Text3.Text = Format(RsTemp1.Fields("Invdate").Value, "dd/MM/yyyy") Else .Text3.Text = ""


                    .Text16.Text = RsTemp1.Fields("Type").Value & "-" & RsTemp1.Fields("Sno").Value

                    If Not IsDBNull(RsTemp1.Fields("Sdate").Value) = True Then .Text15.Text = Format(RsTemp1.Fields("Sdate").Value, "dd/MM/yyyy") Else .Text15.Text = ""

                    SK_ValidPurRefInvno = True

                End If

                If Not RsTemp1 Is Nothing Then
                    If RsTemp1.State = 1 Then RsTemp1.Close()
                End If

            End If
        End With

        I = 0
        RsTemp1 = Nothing
    End Function

    ''' <summary>
    ''' Does the same as SK_ValidPurRefInvno but uses the purchase serial number as the key. It
    ''' fills Text14 with the invoice number where the other function fills Text6 with the serial.
    ''' Sk_GetClaimSno calls it to refresh the purchase fields from a stored PSno.
    ''' </summary>
    Function SK_ValidPurReceiveSno(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean

        On Error Resume Next

        Dim RsTemp1 As ADODB.Recordset
        Dim SqlStr As String
        Dim I As Integer

        With SK_FrmClaimMaintenance

            If P_Nbox.Text.Trim = "" Then
                SK_ValidPurReceiveSno = True
            Else

                SK_ValidPurReceiveSno = False
                RsTemp1 = New ADODB.Recordset

                SqlStr = String.Empty

                ' The serial is compared as trimmed text, so surrounding spaces in the stored Sno
                ' do not stop a match.
                SqlStr = "Select * From Purchase Where ltrim(rtrim(Sno)) = '" & Replace(P_Nbox.Text.Trim, "'", "''") & "'"
                RsTemp1.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                I = RsTemp1.RecordCount

                If I > 0 Then

                    ' Text14 gets the invoice number here. SK_FillClaimDetailGrid and
                    ' Sk_AcceptClaimSno both refuse to continue while this box is blank.
                    If Not IsDBNull(RsTemp1.Fields("Invno").Value) = True Then .Text14.Text = RsTemp1.Fields("Invno").Value Else .Text14.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Type").Value) = True Then .Text17.Text = RsTemp1.Fields("Type").Value Else .Text17.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Invdate").Value) = True Then .Text3.Text = Format(RsTemp1.Fields("Invdate").Value, "dd/MM/yyyy") Else .Text3.Text = ""


                    .Text16.Text = RsTemp1.Fields("Type").Value & "-" & RsTemp1.Fields("Sno").Value

                    If Not IsDBNull(RsTemp1.Fields("Sdate").Value) = True Then .Text15.Text = Format(RsTemp1.Fields("Sdate").Value, "dd/MM/yyyy") Else .Text15.Text = ""


                    SK_ValidPurReceiveSno = True

                End If

                If Not RsTemp1 Is Nothing Then
                    If RsTemp1.State = 1 Then RsTemp1.Close()
                End If

                SqlStr = String.Empty
                ' As in the invoice lookup, a Transferin match runs after the Purchase one and
                ' wins over it.
                SqlStr = "Select * From Transferin Where ltrim(rtrim(Sno)) = '" & Replace(P_Nbox.Text.Trim, "'", "''") & "'"
                RsTemp1.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                I = RsTemp1.RecordCount


                If I > 0 Then

                    If Not IsDBNull(RsTemp1.Fields("Invno").Value) = True Then .Text14.Text = RsTemp1.Fields("Invno").Value Else .Text14.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Type").Value) = True Then .Text17.Text = RsTemp1.Fields("Type").Value Else .Text17.Text = ""


                    If Not IsDBNull(RsTemp1.Fields("Invdate").Value) = True Then .Text3.Text = Format(RsTemp1.Fields("Invdate").Value, "dd/MM/yyyy") Else .Text3.Text = ""

                    .Text16.Text = RsTemp1.Fields("Type").Value & "-" & RsTemp1.Fields("Sno").Value

                    If Not IsDBNull(RsTemp1.Fields("Sdate").Value) = True Then .Text15.Text = Format(RsTemp1.Fields("Sdate").Value, "dd/MM/yyyy") Else .Text15.Text = ""

                    SK_ValidPurReceiveSno = True

                End If

                If Not RsTemp1 Is Nothing Then
                    If RsTemp1.State = 1 Then RsTemp1.Close()
                End If

            End If
        End With

        I = 0
        RsTemp1 = Nothing
    End Function

    ''' <summary>
    ''' Checks that the claim header and the current entry boxes are complete, appends the entry as
    ''' a new row of MSHFlexGrid1, and adds its amount to the running total in Text4. Validation
    ''' stops at the first missing field, shows a message and moves focus to that box.
    ''' </summary>
    Sub SK_FillClaimDetailGrid()

        On Error Resume Next

        Dim ItmRow As Integer

        With SK_FrmClaimMaintenance

            If .Text1.Text = "" Then
                MsgBox("Please Enter Claim No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            ' Val reads only the leading number, so "0", "abc" and "0.00" all count as zero here
            ' and are rejected.
            If Val(.Text1.Text) = "0" Then
                MsgBox("Claim No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            ' A blank masked date displays as "  /  /    ". With the spaces removed it becomes
            ' "//", which is how an empty date is recognised.
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Claim Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If

            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' The purchase invoice box has to be filled, normally by one of the purchase lookups,
            ' before any product line can be added.
            If .Text14.Text.Trim = "" Then
                MsgBox("Please Enter Purchase Inv No ???", MsgBoxStyle.Information)
                .Text14.Focus()
                Exit Sub
            End If

            If .Text7.Text.Trim = "" Then
                MsgBox("Please Enter Product Name ???", MsgBoxStyle.Information)
                .Text7.Focus()
                Exit Sub
            End If

            If .Text9.Text.Trim = "" Then
                MsgBox("Please Enter Claim Matter ???", MsgBoxStyle.Information)
                .Text9.Focus()
                Exit Sub
            End If


            ' The same Val rule applies to the amount. A blank or non-numeric amount becomes 0 and
            ' is rejected.
            If Val(.Text10.Text) = "0" Then
                MsgBox("Claim Amount Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text10.Focus()
                Exit Sub
            End If

            ' Rows is the index of the next free row because row 0 is the header. With a header
            ' and two items, Rows is 3, so the new item goes to row 3.
            ItmRow = .MSHFlexGrid1.Rows

            .MSHFlexGrid1.Rows = ItmRow + 1

            .MSHFlexGrid1.set_TextMatrix(ItmRow, 0, .Text7.Text.Trim)

            .MSHFlexGrid1.set_TextMatrix(ItmRow, 1, .Text9.Text.Trim)

            ' The amount is stored as text with two decimals. For example, "25.5" becomes "25.50",
            ' which SK_RemoveClaimdetailgridItem and Sk_AcceptClaimSno read back through Val.
            .MSHFlexGrid1.set_TextMatrix(ItmRow, 2, Format(Val(.Text10.Text), "########0.00"))

            ' The product number from Text12 goes into the hidden column 3. A blank Text12 is
            ' stored as 0.
            .MSHFlexGrid1.set_TextMatrix(ItmRow, 3, Val(.Text12.Text))

            ' Text4 is a running total. With a total of "150.00" and an amount of "25.5", Text4
            ' becomes 175.5 and the next line formats it as "175.50".
            .Text4.Text = Val(.Text4.Text) + Val(.Text10.Text)
            .Text4.Text = Format(Val(.Text4.Text), "########0.00")

            ' The entry boxes are cleared so the next product line can be typed. The header boxes
            ' keep their values.
            .Text7.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text12.Text = ""

            ' Makes sure the header stays fixed now that there is at least one data row under it.
            If .MSHFlexGrid1.Rows > 1 Then

                .MSHFlexGrid1.FixedRows = 1

            End If

            .Text7.Focus()

        End With

        ItmRow = 0

    End Sub
    ''' <summary>
    ''' Removes the selected grid row and puts its values back into the entry boxes so they can be
    ''' edited and added again. The row's amount is taken off the total in Text4.
    ''' </summary>
    Sub SK_RemoveClaimdetailgridItem()

        On Error Resume Next

        Dim I As Integer


        With SK_FrmClaimMaintenance

            I = .MSHFlexGrid1.Row

            ' Row 0 is the header, so nothing happens unless a data row is selected.
            If I > 0 Then

                .Text7.Text = .MSHFlexGrid1.get_TextMatrix(I, 0)
                .Text9.Text = .MSHFlexGrid1.get_TextMatrix(I, 1)
                .Text10.Text = .MSHFlexGrid1.get_TextMatrix(I, 2)
                .Text12.Text = .MSHFlexGrid1.get_TextMatrix(I, 3)

                ' Reverses the addition made by SK_FillClaimDetailGrid. For example, a total of
                ' "175.50" minus "25.50" gives "150.00".
                .Text4.Text = Val(.Text4.Text) - Val(.Text10.Text)
                .Text4.Text = Format(Val(.Text4.Text), "########0.00")

                ' Moves the selected row to the last position and then drops the last row. For
                ' example, with rows 1 to 3 and row 1 selected, old rows 2 and 3 become rows 1 and
                ' 2 in the same order.
                .MSHFlexGrid1.set_RowPosition(I, .MSHFlexGrid1.Rows - 1)

                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If

                .Text7.Focus()

            End If

        End With

        I = 0

    End Sub

    ''' <summary>
    ''' Saves the claim on the form. Claimdetail rows for the claim number are deleted and written
    ''' again from the grid, then the Claim header row is replaced with the values in the header
    ''' boxes. Afterwards, in Accept mode the form moves on to a new claim number; in Modify mode
    ''' the same number is kept.
    ''' </summary>
    Sub Sk_AcceptClaimSno()

        On Error Resume Next

        Dim I, No As Integer
        Dim SqlStr, s1, s6, s7 As String
        Dim RsTemp1 As ADODB.Recordset

        SqlStr = String.Empty
        s1 = String.Empty
        s6 = String.Empty
        s7 = String.Empty

        With SK_FrmClaimMaintenance

            ' These header checks are the same as in SK_FillClaimDetailGrid. A save with no
            ' product lines is still allowed.
            If .Text1.Text = "" Then
                MsgBox("Please Enter Claim No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If Val(.Text1.Text) = "0" Then
                MsgBox("Claim No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Claim Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If

            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If


            If .Text14.Text.Trim = "" Then
                MsgBox("Please Enter Purchase Inv No ???", MsgBoxStyle.Information)
                .Text14.Focus()
                Exit Sub
            End If

            RsTemp1 = New ADODB.Recordset

            ' Claim numbers are compared through the database's Val on the stored Claimno, against
            ' the trimmed text from Text1.
            s1 = "Select * from Claimdetail Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            RsTemp1.Open(s1, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            No = RsTemp1.RecordCount

            If No > 0 Then

                ' Deletes every detail row already stored for this claim, so saving again replaces
                ' the lines instead of adding duplicates.
                Do While RsTemp1.EOF = False

                    RsTemp1.Delete(ADODB.AffectEnum.adAffectCurrent)
                    RsTemp1.MoveNext()

                Loop

            End If

            If Not RsTemp1 Is Nothing Then
                If RsTemp1.State = 1 Then RsTemp1.Close()
            End If

            If .MSHFlexGrid1.Rows > 1 Then
                ' Each grid data row, from row 1 up to Rows minus 1, becomes one new Claimdetail
                ' record. The table is opened again for each row and closed after its Update.
                For I = 1 To .MSHFlexGrid1.Rows - 1

                    SqlStr = "Select * from Claimdetail"
                    RsTemp1.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)



                    With RsTemp1

                        .AddNew()

                        .Fields("Claimno").Value = SK_FrmClaimMaintenance.Text1.Text.Trim

                        ' The hidden column 3 supplies Pno1, which Sk_GetClaimSno later joins to
                        ' product to show the product name.
                        .Fields("Pno1").Value = Val(SK_FrmClaimMaintenance.MSHFlexGrid1.get_TextMatrix(I, 3))

                        ' Matter is written only when it is non-blank, so a blank claim matter is
                        ' left to the column's default.
                        If Not (SK_FrmClaimMaintenance.MSHFlexGrid1.get_TextMatrix(I, 1).Trim = "") Then
                            .Fields("Matter").Value = SK_FrmClaimMaintenance.MSHFlexGrid1.get_TextMatrix(I, 1).Trim
                        End If


                        .Fields("Amount").Value = Val(SK_FrmClaimMaintenance.MSHFlexGrid1.get_TextMatrix(I, 2))
                        .Update()

                    End With

                    If Not RsTemp1 Is Nothing Then
                        If RsTemp1.State = 1 Then RsTemp1.Close()
                    End If

                Next

            End If

            ' Opening a Delete statement runs it, which removes the current Claim header row
            ' before it is written again.
            s6 = "Delete * from Claim Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            RsTemp1.Open(s6, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            s7 = "Select * from Claim Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            ' After the delete, this select normally finds no row, so No is 0 and the AddNew
            ' branch below creates a fresh header record.
            RsTemp1.Open(s7, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            No = RsTemp1.RecordCount

            If No = 0 Then
                RsTemp1.AddNew()
            End If


            With RsTemp1



                ' Claimno is set only on a newly added record. An existing record keeps its stored
                ' number.
                If No = 0 Then .Fields("Claimno").Value = SK_FrmClaimMaintenance.Text1.Text.Trim

                ' A blank masked date is saved as DBNull. Otherwise CDate converts the dd/MM/yyyy
                ' text typed in the box.
                If Replace(SK_FrmClaimMaintenance.MaskEdBox1.Text, " ", "") <> "//" Then
                    .Fields("Claimdate").Value = CDate(SK_FrmClaimMaintenance.MaskEdBox1.Text)
                Else
                    .Fields("Claimdate").Value = DBNull.Value
                End If


                If Replace(SK_FrmClaimMaintenance.MaskEdBox2.Text, " ", "") <> "//" Then
                    .Fields("Settleddate").Value = CDate(SK_FrmClaimMaintenance.MaskEdBox2.Text)
                Else
                    .Fields("Settleddate").Value = DBNull.Value
                End If

                ' Pcode is the numeric value of Text13. A blank box gives 0, and Sk_GetClaimSno
                ' treats 0 as having no party.
                .Fields("Pcode").Value = Val(SK_FrmClaimMaintenance.Text13.Text)
                ' PSno and Type come from the purchase lookups. They are written only when
                ' non-blank.
                If Not (SK_FrmClaimMaintenance.Text6.Text.Trim = "") Then
                    .Fields("PSno").Value = SK_FrmClaimMaintenance.Text6.Text.Trim
                End If

                If Not (SK_FrmClaimMaintenance.Text17.Text.Trim = "") Then
                    .Fields("Type").Value = SK_FrmClaimMaintenance.Text17.Text.Trim
                End If

                ' Total is taken from the running total in Text4, not added up again from the
                ' grid.
                .Fields("Total").Value = Val(SK_FrmClaimMaintenance.Text4.Text)

                If Not (SK_FrmClaimMaintenance.Text5.Text.Trim = "") Then
                    .Fields("Remarks").Value = SK_FrmClaimMaintenance.Text5.Text.Trim
                End If

                If Not (SK_FrmClaimMaintenance.Text18.Text.Trim = "") Then
                    .Fields("Settledmatter").Value = SK_FrmClaimMaintenance.Text18.Text.Trim
                End If

                .Fields("SettledAmount").Value = Val(SK_FrmClaimMaintenance.Text19.Text)

            End With

            If No = 0 Then
                RsTemp1.Update()
            Else
                RsTemp1.UpdateBatch()
            End If

            If No = 0 Then
                RsTemp1.Update()
            Else
                RsTemp1.UpdateBatch()
            End If

            If Not RsTemp1 Is Nothing Then
                If RsTemp1.State = 1 Then RsTemp1.Close()
            End If

            ' The caption is "&Accept" for a new claim, as set by Sk_GetClaimSno when no header
            ' row was found. A new number is then taken for the next claim. In Modify mode the
            ' same claim stays on screen.
            If .Command2.Text = "&Accept" Then

                .Text1.Text = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Claimno", "Claim", G_Con, .MaskEdBox1.Text, "Claimdate")
                .Text2.Focus()

            Else
                .Text1.Focus()
            End If

        End With

        I = 0

        No = 0

        RsTemp1 = Nothing

        SqlStr = String.Empty
        s1 = String.Empty
        s6 = String.Empty
        s7 = String.Empty

    End Sub

    ''' <summary>
    ''' Deletes the claim whose number is in Text1: all its Claimdetail rows first, then its Claim
    ''' header row. The number is left in Text1.
    ''' </summary>
    Sub Sk_DeleteClaimSno()

        On Error Resume Next

        Dim idx As String = String.Empty
        Dim SqlStr1, SqlStr5 As String
        Dim No As Integer
        Dim RsTemp1 As ADODB.Recordset

        With SK_FrmClaimMaintenance


            RsTemp1 = New ADODB.Recordset

            SqlStr1 = "Select * from Claimdetail Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            RsTemp1.Open(SqlStr1, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            No = RsTemp1.RecordCount

            If No > 0 Then

                ' Every detail row that matches the claim number is removed, one record at a time.
                Do While RsTemp1.EOF = False

                    RsTemp1.Delete(ADODB.AffectEnum.adAffectCurrent)
                    RsTemp1.MoveNext()

                Loop


            End If

            If Not RsTemp1 Is Nothing Then
                If RsTemp1.State = 1 Then RsTemp1.Close()
            End If

            SqlStr5 = "Select * from Claim Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            RsTemp1.Open(SqlStr5, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


            No = RsTemp1.RecordCount

            ' Only the current record of the header query is deleted, which is the first Claim row
            ' found for this number.
            If No > 0 Then

                RsTemp1.Delete(ADODB.AffectEnum.adAffectCurrent)

            End If

            If Not RsTemp1 Is Nothing Then
                If RsTemp1.State = 1 Then RsTemp1.Close()
            End If

            ' Text1 is blanked and then given the same number again. Each change raises the
            ' TextBox's TextChanged event, so anything attached to it runs again for this number.
            idx = .Text1.Text

            .Text1.Text = ""

            .Text1.Text = idx

            .Text1.Focus()

        End With

        idx = Nothing

        No = 0

        RsTemp1 = Nothing

        SqlStr1 = Nothing
        SqlStr5 = Nothing

    End Sub


    ''' <summary>
    ''' Loads the claim whose number is in Text1. All boxes are cleared, the detail grid is refilled
    ''' from Claimdetail with product names, and the header is read from Claim with the party name.
    ''' The buttons are set to Modify when a header row exists and to Accept otherwise.
    ''' </summary>
    Sub Sk_GetClaimSno()

        On Error Resume Next

        Dim CItemRow As Integer
        Dim CrecCount As Integer
        Dim strsql As String
        Dim Rs_claim As ADODB.Recordset

        With SK_FrmClaimMaintenance

            .Text2.Text = ""


            ' Resetting to Accept captions first means a number with no stored claim is left in
            ' new-claim mode.
            .Check1.CheckState = 0
            .Command2.Text = "&Accept"
            .Command4.Text = "Accept &Print"
            .Text18.Text = ""
            .Text19.Text = ""
            .Text3.Text = ""


            .Text7.Text = ""
            .Text9.Text = ""
            .Text13.Text = ""
            .Text10.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""

            .Text6.Text = ""
            .Text17.Text = ""
            .Text15.Text = ""
            .Text16.Text = ""
            .Text14.Text = ""
            .Text12.Text = ""

            ' The mask is removed before the text is cleared and then put back, so the
            ' settled-date box ends up showing an empty "##/##/####" pattern.
            .MaskEdBox2.Mask = ""
            .MaskEdBox2.Text = ""
            .MaskEdBox2.Mask = "##/##/####"

            Sk_ResizeClaimDetailGrid()

            Rs_claim = New ADODB.Recordset

            ' A left join keeps detail rows whose Pno1 has no product. For those rows Pname is
            ' null and the product-name cell is not filled.
            strsql = "Select Claimdetail.*, product.pname from Claimdetail left join product on Claimdetail.pno1=product.pno1 Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Rs_claim.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            CrecCount = Rs_claim.RecordCount

            If CrecCount > 0 Then

                Do While Rs_claim.EOF = False

                    ' Rows gives the next free row index, the same append pattern that
                    ' SK_FillClaimDetailGrid uses.
                    CItemRow = .MSHFlexGrid1.Rows

                    .MSHFlexGrid1.Rows = CItemRow + 1

                    .MSHFlexGrid1.set_TextMatrix(CItemRow, 0, Rs_claim.Fields("Pname").Value)

                    .MSHFlexGrid1.set_TextMatrix(CItemRow, 1, Rs_claim.Fields("Matter").Value)

                    .MSHFlexGrid1.set_TextMatrix(CItemRow, 2, Format(Rs_claim.Fields("Amount").Value, "########0.00"))

                    .MSHFlexGrid1.set_TextMatrix(CItemRow, 3, Rs_claim.Fields("Pno1").Value)

                    Rs_claim.MoveNext()

                Loop

            End If

            If Not Rs_claim Is Nothing Then
                If Rs_claim.State = 1 Then Rs_claim.Close()
            End If

            If .MSHFlexGrid1.Rows > 1 Then

                .MSHFlexGrid1.FixedRows = 1

            End If


            ' The header query takes party.pname through a left join on Pcode. Pcode 0 or an
            ' unknown code leaves pname null.
            strsql = "Select Claim.*,party.pname from Claim left join party on claim.pcode=party.pcode Where Val(Claimno) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Rs_claim.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)



            CrecCount = Rs_claim.RecordCount

            If CrecCount > 0 Then

                ' A date is shown only when it is neither DBNull nor empty text. Otherwise the
                ' masked box is cleared.
                If Not IsDBNull(Rs_claim.Fields("Claimdate").Value) = True Then
                    If Not Rs_claim.Fields("Claimdate").Value.ToString() = "" Then
                        .MaskEdBox1.Text = Format(Rs_claim.Fields("Claimdate").Value, "dd/MM/yyyy")
                    Else
                        .MaskEdBox1.Text = ""
                    End If
                Else
                    .MaskEdBox1.Text = ""
                End If

                If Not IsDBNull(Rs_claim.Fields("Settleddate").Value) = True Then
                    If Not Rs_claim.Fields("Settleddate").Value.ToString() = "" Then
                        .MaskEdBox2.Text = Format(Rs_claim.Fields("Settleddate").Value, "dd/MM/yyyy")
                    Else
                        .MaskEdBox2.Text = ""
                    End If
                Else
                    .MaskEdBox2.Text = ""
                End If

                If Not IsDBNull(Rs_claim.Fields("Pcode").Value) = True Then
                    .Text13.Text = Rs_claim.Fields("Pcode").Value
                Else
                    .Text13.Text = ""
                End If

                ' The supplier name is copied only for a positive party code, so Text2 stays blank
                ' when Pcode is 0 or missing.
                If Val(.Text13.Text) > 0 Then
                    .Text2.Text = Rs_claim.Fields("pname").Value
                End If

                If Not IsDBNull(Rs_claim.Fields("PSno").Value) = True Then
                    If Not Rs_claim.Fields("PSno").Value.ToString() = "" Then
                        .Text6.Text = Rs_claim.Fields("PSno").Value
                    Else
                        .Text6.Text = ""
                    End If
                Else
                    .Text6.Text = ""
                End If


                If Not IsDBNull(Rs_claim.Fields("Type").Value) = True Then
                    If Not Rs_claim.Fields("Type").Value.ToString() = "" Then
                        .Text17.Text = Rs_claim.Fields("Type").Value
                    Else
                        .Text17.Text = ""
                    End If
                Else
                    .Text17.Text = ""
                End If

                With SK_FrmClaimMaintenance
                    ' Text6 must already hold the stored PSno at this point. The lookup by serial
                    ' then fills Text14, Text3, Text15 and Text16, and may overwrite Text17 with
                    ' the Type found in Purchase or Transferin.
                    SK_ValidPurReceiveSno(.Text6)
                End With

                ' The stored Total is shown as it is, with two decimals. It is not added up again
                ' from the loaded grid rows.
                If Not IsDBNull(Rs_claim.Fields("Total").Value) = True Then
                    .Text4.Text = Format(Rs_claim.Fields("Total").Value, "########0.00")
                Else
                    .Text4.Text = ""
                End If

                If Not IsDBNull(Rs_claim.Fields("Remarks").Value) = True Then
                    If Not Rs_claim.Fields("Remarks").Value.ToString() = "" Then
                        .Text5.Text = Rs_claim.Fields("Remarks").Value
                    Else
                        .Text5.Text = ""
                    End If
                Else
                    .Text5.Text = ""
                End If

                If Not IsDBNull(Rs_claim.Fields("Settledmatter").Value) = True Then
                    If Not Rs_claim.Fields("Settledmatter").Value.ToString() = "" Then
                        .Text18.Text = Rs_claim.Fields("Settledmatter").Value
                    Else
                        .Text18.Text = ""
                    End If
                Else
                    .Text18.Text = ""
                End If

                If Not IsDBNull(Rs_claim.Fields("SettledAmount").Value) = True Then
                    .Text19.Text = Format(Rs_claim.Fields("SettledAmount").Value, "########0.00")
                Else
                    .Text19.Text = ""
                End If

                ' A header row was found, so the next save in Sk_AcceptClaimSno keeps this claim
                ' number.
                .Command2.Text = "&Modify"
                .Command4.Text = "Modify &Print"
            Else
                .Command2.Text = "&Accept"
                .Command4.Text = "Accept &Print"

            End If

            If Not Rs_claim Is Nothing Then
                If Rs_claim.State = 1 Then Rs_claim.Close()
            End If
        End With

        Rs_claim = Nothing
        strsql = String.Empty
        CrecCount = 0
        CItemRow = 0

    End Sub

    ''' <summary>
    ''' Lists every claim in MSHFlexGrid3 with number, date, party, purchase reference, total and
    ''' remarks, then brings Frame4 to the front so a claim can be picked from it.
    ''' </summary>
    Sub Sk_ShowClaimSnogrid()

        On Error Resume Next

        Dim L_dynset As ADODB.Recordset
        Dim SqlStr As String
        Dim I As Integer

        SqlStr = String.Empty

        With SK_FrmClaimMaintenance

            .Label9.Text = ""

            .MSHFlexGrid3.Clear()
            .MSHFlexGrid3.Rows = 2
            .MSHFlexGrid3.Cols = 8
            .MSHFlexGrid3.FixedRows = 1
            .MSHFlexGrid3.FixedCols = 0

            L_dynset = New ADODB.Recordset
            ' Date and total are formatted in the query itself. PurSno joins Type and PSno with a
            ' hyphen in the same way as the Text16 box.
            SqlStr = "SELECT Claim.Claimno, Format(Claim.Claimdate,'dd/MM/yyyy'), party.pname, Claim.Type + '-' + Claim.PSno As PurSno, Format(Claim.total,'########0.00'), Claim.Remarks FROM Claim LEFT JOIN party ON Claim.Pcode = party.pcode"
            L_dynset.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            I = L_dynset.RecordCount

            If I > 0 Then
                ' Binding the recordset fills the grid with the query's rows. When there are no
                ' claims the grid stays empty apart from the headers set below.
                .MSHFlexGrid3.Recordset = L_dynset
            End If

            If Not L_dynset Is Nothing Then
                If L_dynset.State = 1 Then L_dynset.Close()
            End If

            .MSHFlexGrid3.set_ColWidth(0, 1000)
            .MSHFlexGrid3.set_ColWidth(1, 1400)
            .MSHFlexGrid3.set_ColWidth(2, 3000)
            .MSHFlexGrid3.set_ColWidth(3, 2000)
            .MSHFlexGrid3.set_ColWidth(4, 1500)
            .MSHFlexGrid3.set_ColWidth(5, 5000)


            .MSHFlexGrid3.set_ColAlignment(0, 1)
            .MSHFlexGrid3.set_ColAlignment(1, 1)
            .MSHFlexGrid3.set_ColAlignment(2, 1)
            .MSHFlexGrid3.set_ColAlignment(3, 1)
            .MSHFlexGrid3.set_ColAlignment(4, 7)
            .MSHFlexGrid3.set_ColAlignment(5, 1)


            .MSHFlexGrid3.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(1, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(2, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(3, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(4, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(5, 1)

            ' The captions are set after binding because binding a recordset fills the header row
            ' with the query's own column names.
            .MSHFlexGrid3.set_TextMatrix(0, 0, "No")
            .MSHFlexGrid3.set_TextMatrix(0, 1, "Date")
            .MSHFlexGrid3.set_TextMatrix(0, 2, "Party Name")
            .MSHFlexGrid3.set_TextMatrix(0, 3, "Purchase S.NO")
            .MSHFlexGrid3.set_TextMatrix(0, 4, "Total")
            .MSHFlexGrid3.set_TextMatrix(0, 5, "Remarks")

            With .Frame4
                .BringToFront()
                .Visible = True
            End With

            ' With Col at 1, Sort 1 does an ascending generic sort keyed on the formatted date
            ' text. The header cell is then marked with a green background.
            .MSHFlexGrid3.Col = 1
            .MSHFlexGrid3.Sort = 1
            .MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            .MSHFlexGrid3.Focus()
        End With

        I = 0
        L_dynset = Nothing
        SqlStr = String.Empty

    End Sub

End Module
