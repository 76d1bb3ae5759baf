' Loads a saved stock-hold record into Form3107 by invoice number, or prepares the form for a new
' entry when no Hold row matches. When a row exists, the header fields come from Hold and the grid
' gets one line per HoldDetail row, with the product name looked up in the product table for each
' line. Units are then optionally appended to the quantities. pms.Menu3107 records which mode was
' chosen, and every query runs on the shared pms.G_Con connection.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module3107

    Public Sub HoldEditRead(ByRef invno As Object, ByRef pmsFrmOInfohold As Object, ByVal Form3107 As Form3107)
        ' Any failing statement is skipped and execution continues, so a field value that cannot
        ' be converted (for example DBNull into a Text property) just leaves that control
        ' unchanged instead of aborting the load.
        On Error Resume Next
        Dim I As Integer
        Dim xpno As Integer
        Dim xxpno As Integer
        Dim cnt3 As Integer
        Dim tSQL As String = String.Empty
        Dim tSQL1 As String = String.Empty
        Dim tSQL2 As String = String.Empty
        Dim xinvno As Integer
        Dim xxinvno As Integer
        Dim xxxinvno As Integer
        Dim Rs As ADODB.Recordset = New ADODB.Recordset
        Dim RsDetail As ADODB.Recordset = New ADODB.Recordset
        Dim rsProduct As ADODB.Recordset = New ADODB.Recordset
        pms.chk = invno
        ' An empty invoice number leaves the form untouched; non-numeric text passes this check
        ' but Val turns it into 0.
        If pms.chk = "" Then Exit Sub
        xinvno = Val(pms.chk)
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        tSQL2 = "Select * from Hold Where InvNo=" & xinvno & ""
        Rs.Open(tSQL2, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.EOF = False Then
            ' 202 marks modify mode here and 201 marks new-entry mode in the Else branch; the
            ' captions of Command2 and Command4 change with it.
            pms.Menu3107 = 202
            Form3107.Text = "Stock Hold Edit"
            Form3107.Command2.Text = "&Modify"
            Form3107.Command4.Text = "Modify &Print"
            If IsDate(Rs.Fields("invdate").Value) Then
                Form3107.Text6.Text = Format(CDate(Rs.Fields("invdate").Value), "dd/MM/yyyy")
            End If
            Form3107.Text12.Text = Format(Val(Rs.Fields("total").Value.ToString), "########0.00")
            ' When the multi-line remarks setting returns 1, remarks are read from remarks2
            ' instead of remarks.
            If RkCheckRemarksMultiline() = 1 Then
                Form3107.Text37.Text = Rs.Fields("remarks2").Value
            Else
                Form3107.Text37.Text = Rs.Fields("remarks").Value
            End If
            Form3107.Text3.Text = Rs.Fields("calculationon").Value

            Form3107.Text14.Text = Format(Val(Rs.Fields("gross").Value.ToString), "########0.00")
            If Rs.Fields("postinginaccount").Value = True Then
                Form3107.Check1.Checked = True
            Else
                Form3107.Check1.Checked = False
            End If
            If Rs.Fields("postinginreport").Value = True Then
                Form3107.Check2.Checked = True
            Else
                Form3107.Check2.Checked = False
            End If
            ' One row is added ahead of filling because data starts at row 1 below the header.
            ' Each detail record adds one more, and the spare row is removed after the loop.
            ' Example: a grid with 1 row and 3 detail records goes to 2, then 5, then back to 4
            ' (the header plus 3 lines).
            Form3107.ListGrid.Rows = (Form3107.ListGrid.Rows) + 1
            If RsDetail.State = ADODB.ObjectStateEnum.adStateOpen Then RsDetail.Close()
            tSQL1 = "Select * from HoldDetail Where InvNo=" & Val(xinvno) & ""
            RsDetail.Open(tSQL1, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If RsDetail.RecordCount > 0 Then
                RsDetail.MoveFirst()
            End If
            If RsDetail.State = ADODB.ObjectStateEnum.adStateOpen Then RsDetail.Close()
            tSQL = "Select * from Holddetail Where InvNo=" & xinvno & ""
            RsDetail.Open(tSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' xxinvno is the grid row being filled, starting below the header, and xxxinvno counts
            ' the detail records read.
            xxinvno = 1
            xxxinvno = 0
            Do While RsDetail.EOF = False
                xxpno = 0
                ' The query already filters on InvNo. A row failing this check would still advance
                ' the grid row and the count.
                If RsDetail.Fields("invno").Value = xinvno Then
                    xpno = (RsDetail.Fields("pno1").Value)
                    If rsProduct.State = ADODB.ObjectStateEnum.adStateOpen Then rsProduct.Close()
                    tSQL1 = "Select * from product Where pno1=" & xpno & ""
                    rsProduct.Open(tSQL1, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If rsProduct.EOF = False Then
                        ' Column 10 keeps the product number and is read back in the multi-unit
                        ' step; a product not found leaves columns 0 and 10 empty.
                        Form3107.ListGrid.set_TextMatrix(xxinvno, 0, rsProduct.Fields("pname").Value)
                        Form3107.ListGrid.set_TextMatrix(xxinvno, 10, rsProduct.Fields("pno1").Value)
                    End If

                    Form3107.ListGrid.set_TextMatrix(xxinvno, 2, RsDetail.Fields("batchno").Value)
                    ' The expiry is shown as day/month/year or month/year depending on
                    ' pms.UseDateInDMY; a non-date value leaves column 3 as it was.
                    If IsDate(RsDetail.Fields("expdate").Value) Then
                        If Not IsDBNull(RsDetail.Fields("expdate").Value) Then
                            Form3107.ListGrid.set_TextMatrix(xxinvno, 3, Format(CDate(RsDetail.Fields("expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        Else
                            Form3107.ListGrid.set_TextMatrix(xxinvno, 3, "")
                        End If
                    End If
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 5, Val(RsDetail.Fields("quantity").Value.ToString))
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 9, RsDetail.Fields("godownname").Value)
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 8, Format(Val(RsDetail.Fields("amount").Value.ToString), "########0.00"))

                    Form3107.ListGrid.set_TextMatrix(xxinvno, 6, RsDetail.Fields("freequantity").Value)
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 7, DecimalUpto24Num(Val(RsDetail.Fields("rate").Value.ToString)))
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 11, RsDetail.Fields("batchtoprint").Value)
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 4, Format(Val(RsDetail.Fields("mrp").Value.ToString), "########0.00"))
                    ' Column 12 holds the product position and, together with columns 10 and 2,
                    ' identifies the line for the multi-unit lookup.
                    Form3107.ListGrid.set_TextMatrix(xxinvno, 12, Val(RsDetail.Fields("productPos").Value.ToString))


                    ' Packing is written only when present, so column 1 stays blank for null
                    ' packing.
                    If Not IsDBNull(RsDetail.Fields("packing").Value) Then
                        Form3107.ListGrid.set_TextMatrix(xxinvno, 1, RsDetail.Fields("packing").Value)
                    End If
                End If
                RsDetail.MoveNext()
                xxinvno = xxinvno + 1
                xxxinvno = xxxinvno + 1
                Form3107.ListGrid.Rows = Form3107.ListGrid.Rows + 1
                If RsDetail.EOF = True Then Exit Do
            Loop
            Form3107.ListGrid.Rows = (Form3107.ListGrid.Rows) - 1
            ' Text20 shows how many detail records were read, matching the number of filled grid
            ' rows.
            Form3107.Text20.Text = Val(xxxinvno)
            Form3107.Text5.TabStop = True
            ' Text5 is highlighted and focused, and its text is the key passed to the other-info
            ' and multi-unit reads below.
            Form3107.Text5.BackColor = Drawing.Color.Lime
            Form3107.Text5.Focus()
            If Form3107.cmdAddlInfo.Visible Then
                asReadOtherInfoForm(pmsFrmOInfohold, Form3107.Text5.Text, "HOLD", 1)
            End If


            ' Unit details are appended when the sector id is 5 or the global multi-unit flag is
            ' 1.
            If pms.sectorId = 5 Or useMultiUnitGlb = 1 Then
                Dim clsMU As New pmsClsMultiUnit_UC
                Dim cQty As String = String.Empty

                ' Loads the saved unit breakdown for this hold into dtMUnitHold, which
                ' getTabStripQtyInfo reads for each grid line.
                Call clsMU.dmReadMultiUnit(Form3107.dtMUnitHold, Form3107.Text5.Text, 31101, 1, False)

                Dim j As Integer
                ' The loop runs over every grid row including header row 0; the product number and
                ' position are converted with CInt from the grid text.
                For j = 0 To Form3107.ListGrid.Rows - 1
                    cQty = String.Empty

                    ' Mode "Q" returns text that is appended to the quantity in column 5, and mode
                    ' "F" returns text appended to the free quantity in column 6.
                    cQty = clsMU.getTabStripQtyInfo(Form3107.dtMUnitHold, CInt(Form3107.ListGrid.get_TextMatrix(j, 10)), Form3107.ListGrid.get_TextMatrix(j, 2), CInt(Form3107.ListGrid.get_TextMatrix(j, 12)), "Q")
                    Form3107.ListGrid.set_TextMatrix(j, 5, Form3107.ListGrid.get_TextMatrix(j, 5) & cQty)

                    cQty = clsMU.getTabStripQtyInfo(Form3107.dtMUnitHold, CInt(Form3107.ListGrid.get_TextMatrix(j, 10)), Form3107.ListGrid.get_TextMatrix(j, 2), CInt(Form3107.ListGrid.get_TextMatrix(j, 12)), "F")
                    Form3107.ListGrid.set_TextMatrix(j, 6, Form3107.ListGrid.get_TextMatrix(j, 6) & cQty)
                Next
            End If


        Else

            pms.Menu3107 = 201
            Form3107.Text = "Stock Hold Entry"
            Form3107.Command2.Text = "&Accept"
            Form3107.Command4.Text = "Accept &Print"
            If Form3107.cmdAddlInfo.Visible Then
                asReadOtherInfoForm(pmsFrmOInfohold, Form3107.Text5.Text, "HOLD", 1)
            End If

        End If
        ' A grid with data rows gets a fixed header row and its colour scheme. Otherwise only row
        ' 0 exists, and each of its cells is coloured one by one.
        If Form3107.ListGrid.Rows > 1 Then
            Form3107.ListGrid.FixedRows = 1
            Form3107.ListGrid.BackColorFixed = ColorTranslator.FromOle(&HFFFFC0)
            Form3107.ListGrid.BackColorSel = ColorTranslator.FromOle(&H8000000D)
            Form3107.ListGrid.ForeColorFixed = ColorTranslator.FromOle(&HFFFFC0)
            Form3107.ListGrid.ForeColor = ColorTranslator.FromOle(&H80000012)
            Form3107.ListGrid.ForeColorFixed = ColorTranslator.FromOle(&H80000012)
            Form3107.ListGrid.ForeColorSel = ColorTranslator.FromOle(&H8000000E)
        Else
            For I = 0 To Form3107.ListGrid.Cols
                Form3107.ListGrid.Row = 0
                Form3107.ListGrid.Col = I
                Form3107.ListGrid.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
            Next
        End If
        ' Resetting the locals only drops the references; the recordsets are not closed here.
        I = Nothing
        xpno = Nothing
        xxpno = Nothing
        cnt3 = Nothing
        tSQL = Nothing
        tSQL1 = Nothing
        tSQL2 = Nothing
        xinvno = Nothing
        xxinvno = Nothing
        xxxinvno = Nothing
        Rs = Nothing
        RsDetail = Nothing
        rsProduct = Nothing
    End Sub
End Module
