' Reloads a saved bill-collection entry into the bill-collection form, using the serial number
' typed in the form's Text1. The form arrives as an untyped argument, so every control access is
' late-bound. The routine resets the header controls to defaults and runs one joined query over
' BillAdjustment and party. It copies header values from the first returned row, chooses a
' date-wise or party-wise grid layout from the Type field, and adds one grid row per record. With
' no match the form is left ready for a new entry dated today; in both cases the totals routine
' runs last.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Office.Interop

Partial Module Sk_ModBillCollection


    ''' <summary>
    ''' Sk_FrmBillCollection has no declared type, so it is treated as Object and every member below
    ''' is resolved at run time; a control name that the passed form lacks raises an error, which
    ''' the handler at the end skips.
    ''' </summary>
    Public Sub Sk_GetOldBillColl(Sk_FrmBillCollection)
        ' With Resume Next in the handler, any failing statement (a bad field name, a type
        ' mismatch, a failed lookup) is skipped and execution carries on with the next one, so a
        ' partly filled form is possible rather than an exception.
        On Error GoTo ErrorHandler
        Dim i, k As Integer
        Dim rs As ADODB.Recordset
        Dim sqlcmd As String = String.Empty
        Dim SplitResult() As String
        Dim SplitResult1() As String
        Dim BillD As String = String.Empty
        Dim BillT As String = String.Empty

        With Sk_FrmBillCollection
            rs = New ADODB.Recordset
            ' Header reset comes first so that values from a previously shown entry never survive
            ' when the new serial number has no rows or some fields are null.
            .Check3.Checked = True
            .Check5.Checked = False
            .Picture3.Visible = False
            .Text20.Visible = False
            .Text11.Text = ""
            .Text12.Text = ""
            .Text13.Text = ""
            .Text14.Text = ""
            .Text16.Text = ""
            ' Text10 and Text6 hold account codes, and Text2 and Text4 show the matching Pname
            ' from Party through SK_CodeStr. These defaults stay only when no saved row is found,
            ' because the found branch overwrites all four.
            .Text10.Text = 1
            .Text2.Text = Sk_Mod_Req_Globalfunction.SK_CodeStr("Pname", "Pcode", Val(.Text10.Text), "Party", pms.G_Con)
            .Text6.Text = 9
            .Text4.Text = Sk_Mod_Req_Globalfunction.SK_CodeStr("Pname", "Pcode", Val(.Text6.Text), "Party", pms.G_Con)
            .Text15.Text = "" ' Billprefix 
            ' The mask is removed before the text is cleared and then put back, so the box is
            ' emptied without the date mask's literal slashes getting in the way.
            .MaskEdBox2.Mask = ""
            .MaskEdBox2.Text = ""
            .MaskEdBox2.Mask = "##/##/####"
            ' Party is joined four times under different aliases to resolve four codes into names:
            ' the entry's own Pcode (Party), CashAccount (MopAcname), DisAccount (DisAcname) and
            ' ChequeAccount (ChqAcname). Val turns non-numeric text in Text1 into 0, so the WHERE
            ' clause always receives a number.
            sqlcmd = "SELECT BillAdjustment.*, party.pname As Party,party_1.pname As MopAcname, party_2.pname As DisAcname, party_3.pname As ChqAcname FROM (((BillAdjustment LEFT JOIN party ON BillAdjustment.Pcode = party.pcode) LEFT JOIN party AS party_1 ON BillAdjustment.CashAccount = party_1.pcode) LEFT JOIN party AS party_2 ON BillAdjustment.DisAccount = party_2.pcode) LEFT JOIN party AS party_3 ON BillAdjustment.ChequeAccount = party_3.pcode Where BillAdjustment.Sno = (" & Val(.Text1.Text) & ")"
            ' Cursor type 3 is the ADO static cursor, which is what makes RecordCount on the next
            ' line return a real count instead of -1; -1 leaves the lock type unspecified.
            rs.Open(sqlcmd, pms.G_Con, 3, -1)
            ' k counts every row for the serial number. The header fields below are read from the
            ' first row only, and the loop further down walks all k rows into the grid.
            k = rs.RecordCount
            If k > 0 Then
                ' Each header field follows the same rule: a null or empty value becomes 0 for a
                ' code box and "" for a name box; otherwise the stored value is copied unchanged.
                If IsDBNull(rs.Fields("CashAccount").Value) = False Then
                    If rs.Fields("CashAccount").Value.ToString <> "" Then
                        .Text10.Text = rs.Fields("CashAccount").Value
                    Else
                        .Text10.Text = 0
                    End If
                Else : .Text10.Text = 0
                End If

                If IsDBNull(rs.Fields("MopAcname").Value) = False Then
                    If rs.Fields("MopAcname").Value.ToString <> "" Then
                        .Text2.Text = rs.Fields("MopAcname").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else : .Text2.Text = ""
                End If

                If IsDBNull(rs.Fields("ChequeAccount").Value) = False Then
                    If rs.Fields("ChequeAccount").Value.ToString <> "" Then
                        .Text5.Text = rs.Fields("ChequeAccount").Value
                    Else
                        .Text5.Text = 0
                    End If
                Else : .Text5.Text = 0
                End If

                If IsDBNull(rs.Fields("ChqAcname").Value) = False Then
                    If rs.Fields("ChqAcname").Value.ToString <> "" Then
                        .Text3.Text = rs.Fields("ChqAcname").Value
                    Else
                        .Text3.Text = ""
                    End If
                Else : .Text3.Text = ""
                End If

                If IsDBNull(rs.Fields("DisAccount").Value) = False Then
                    If rs.Fields("DisAccount").Value.ToString <> "" Then
                        .Text6.Text = rs.Fields("DisAccount").Value
                    Else
                        .Text6.Text = 0
                    End If
                Else : .Text6.Text = 0
                End If

                If IsDBNull(rs.Fields("DisAcname").Value) = False Then
                    If rs.Fields("DisAcname").Value.ToString <> "" Then
                        .Text4.Text = rs.Fields("DisAcname").Value
                    Else
                        .Text4.Text = ""
                    End If
                Else : .Text4.Text = ""
                End If

                ' Salesperson, district and collector are each stored as a code. The matching name
                ' box is filled by lookup only when the code is above 0, so a 0 default leaves the
                ' name box as cleared at the top.
                If IsDBNull(rs.Fields("Salespersonno").Value) = False Then
                    If rs.Fields("Salespersonno").Value.ToString <> "" Then
                        .Text13.Text = rs.Fields("Salespersonno").Value
                    Else
                        .Text13.Text = 0
                    End If
                Else : .Text13.Text = 0
                End If

                ' The salesperson name comes from Party by pcode, the same table used for the
                ' accounts.
                If Val(.Text13.Text) > 0 Then
                    .Text11.Text = Sk_Mod_Req_Globalfunction.SK_CodeStr("pname", "pcode", Val(.Text13.Text), "Party", pms.G_Con)
                End If

                If IsDBNull(rs.Fields("districtno").Value) = False Then
                    If rs.Fields("districtno").Value.ToString <> "" Then
                        .Text14.Text = rs.Fields("districtno").Value
                    Else
                        .Text14.Text = 0
                    End If
                Else : .Text14.Text = 0
                End If

                If Val(.Text14.Text) > 0 Then
                    ' The district name is looked up in the district table by districtno, not in
                    ' Party.
                    .Text12.Text = Sk_Mod_Req_Globalfunction.SK_CodeStr("districtname", "districtno", Val(.Text14.Text), "district", pms.G_Con)
                End If

                ' A Type of 1 selects the date-wise layout (Option1); any other value, including a
                ' different number, selects the party-wise layout (Option2). A null Type makes
                ' this comparison fail, and the handler moves on.
                If rs.Fields("Type").Value = 1 Then
                    .Option1.Checked = True
                Else : .Option2.Checked = True
                End If

                If IsDBNull(rs.Fields("Typedate").Value) = False Then
                    If rs.Fields("Typedate").Value.ToString <> "" Then
                        ' Typedate is written as dd/MM/yyyy to match the ##/##/#### mask set
                        ' earlier, for example 5 March 2021 becomes 05/03/2021.
                        .MaskEdBox2.Text = Format(rs.Fields("Typedate").Value, "dd/MM/yyyy")
                    Else
                        .MaskEdBox2.Text = ""
                    End If
                Else : .MaskEdBox2.Text = ""
                End If

                ' MaskEdBox4 takes Todate, or Typedate again when Todate is empty. It is cleared
                ' only when Typedate is null, so a single-day entry shows the same date in both
                ' boxes.
                If IsDBNull(rs.Fields("Typedate").Value) = False Then
                    If rs.Fields("Todate").Value.ToString <> "" Then
                        .MaskEdBox4.Text = Format(CDate(rs.Fields("Todate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox4.Text = Format(CDate(rs.Fields("Typedate").Value), "dd/MM/yyyy")
                    End If
                Else : .MaskEdBox4.Text = ""
                End If

                If IsDBNull(rs.Fields("Sdate").Value) = False Then
                    If rs.Fields("Sdate").Value.ToString <> "" Then
                        .MaskEdBox1.Text = Format(CDate(rs.Fields("Sdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox1.Text = ""
                    End If
                Else : .MaskEdBox1.Text = ""
                End If

                ' Billseries goes to Text15, the bill-prefix box cleared at the start.
                If IsDBNull(rs.Fields("Billseries").Value) = False Then
                    If rs.Fields("Billseries").Value.ToString <> "" Then
                        .Text15.Text = rs.Fields("Billseries").Value
                    Else
                        .Text15.Text = ""
                    End If
                Else : .Text15.Text = ""

                End If

                If IsDBNull(rs.Fields("Collectedby").Value) = False Then
                    If rs.Fields("Collectedby").Value.ToString <> "" Then
                        .Text17.Text = rs.Fields("Collectedby").Value
                    Else
                        .Text17.Text = 0
                    End If
                Else : .Text17.Text = 0
                End If

                ' The collector's name is also resolved from Party, using the code kept in Text17.
                If Val(.Text17.Text) > 0 Then
                    .Text16.Text = Sk_Mod_Req_Globalfunction.SK_CodeStr("pname", "pcode", Val(.Text17.Text), "Party", pms.G_Con)
                End If

                ' The grid is rebuilt for the chosen layout before any row is added, so the column
                ' positions written in the loop match the layout.
                If .Option2.Checked = True Then
                    Call Sk_ResizePartyWiseBillCollectionGrid(Sk_FrmBillCollection)
                End If
                If .Option1.Checked = True Then
                    Call Sk_ResizeDateWiseBillCollectionGrid(Sk_FrmBillCollection)
                End If

                While rs.EOF = False
                    ' Each record grows the grid by one row. For example, if Rows is 2 on entry,
                    ' the first record sets i = 2 and Rows = 3.
                    i = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = i + 1
                    ' The party-wise branch writes to row i-1, the last row that existed before
                    ' the grow, so the newly added row stays blank below the data. With Rows 2 on
                    ' entry, the first record fills row 1 and row 2 stays empty.
                    If .Option2.Checked = True Then
                        ' Billdetails is written to both column 0 and column 8, so the party-wise
                        ' grid carries it in two places.
                        If IsDBNull(rs.Fields("Billdetails").Value) = False Then
                            If rs.Fields("Billdetails").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 0) = rs.Fields("Billdetails").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 0) = ""
                            End If
                        Else

                            .MSHFlexGrid1.TextMatrix(i - 1, 0) = ""
                        End If
                        If IsDBNull(rs.Fields("Party").Value) = False Then
                            If rs.Fields("Party").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 1) = rs.Fields("Party").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 1) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 1) = ""
                        End If

                        ' Amounts use the format "########0.00", which always gives at least one
                        ' whole digit and two decimals: 1234.5 becomes 1234.50, and 0.4 becomes
                        ' 0.40. Null or empty amounts are written as 0 without decimals.
                        If IsDBNull(rs.Fields("Total").Value) = False Then
                            If rs.Fields("Total").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 2) = Format(rs.Fields("Total").Value, "########0.00")
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 2) = 0
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 2) = 0
                        End If

                        If IsDBNull(rs.Fields("Discount").Value) = False Then
                            If rs.Fields("Discount").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 3) = Format(rs.Fields("Discount").Value, "########0.00")
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 3) = 0
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 3) = 0
                        End If

                        If IsDBNull(rs.Fields("Mopno").Value) = False Then
                            If rs.Fields("Mopno").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 4) = rs.Fields("Mopno").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 4) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 4) = ""
                        End If

                        ' In this layout Mopdate is copied as stored, with no dd/MM/yyyy
                        ' formatting, unlike the date-wise branch.
                        If IsDBNull(rs.Fields("Mopdate").Value) = False Then
                            If rs.Fields("Mopdate").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 5) = rs.Fields("Mopdate").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 5) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 5) = ""
                        End If

                        If IsDBNull(rs.Fields("Gross").Value) = False Then
                            If rs.Fields("Gross").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 6) = Format(rs.Fields("Gross").Value, "########0.00")
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 6) = 0
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 6) = 0
                        End If

                        ' Column 7 holds the party code; 0 stands in when it is missing.
                        If IsDBNull(rs.Fields("Pcode").Value) = False Then
                            If rs.Fields("Pcode").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 7) = rs.Fields("Pcode").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 7) = 0

                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 7) = 0
                        End If
                        If IsDBNull(rs.Fields("Billdetails").Value) = False Then
                            If rs.Fields("Billdetails").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 8) = rs.Fields("Billdetails").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 8) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 8) = ""
                        End If
                        If IsDBNull(rs.Fields("BillAdjustments").Value) = False Then
                            If rs.Fields("BillAdjustments").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 9) = rs.Fields("BillAdjustments").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 9) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 9) = ""
                        End If

                        If IsDBNull(rs.Fields("BillType").Value) = False Then
                            If rs.Fields("BillType").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 10) = rs.Fields("BillType").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 10) = ""
                            End If

                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 10) = ""
                        End If

                        '============ LR FOR TM  =========================================================================
                        If IsDBNull(rs.Fields("TMno").Value) = False Then
                            ' Columns 11 to 14 and 16 carry the TM fields. Column 15 is never
                            ' written in this branch, so it keeps whatever the resize routine left
                            ' there.
                            If rs.Fields("TMno").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 11) = rs.Fields("TMno").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 11) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 11) = ""
                        End If
                        If IsDBNull(rs.Fields("TMOP").Value) = False Then
                            If rs.Fields("TMOP").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 12) = rs.Fields("TMOP").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 12) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 12) = ""
                        End If

                        If IsDBNull(rs.Fields("TMOPNO").Value) = False Then
                            If rs.Fields("TMOPNO").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 13) = rs.Fields("TMOPNO").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 13) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 13) = ""
                        End If

                        If IsDBNull(rs.Fields("TMOPDATE").Value) = False Then
                            If rs.Fields("TMOPDATE").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 14) = rs.Fields("TMOPDATE").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 14) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 14) = ""
                        End If

                        If IsDBNull(rs.Fields("TCLEARDATE").Value) = False Then
                            If rs.Fields("TCLEARDATE").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i - 1, 16) = rs.Fields("TCLEARDATE").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i - 1, 16) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i - 1, 16) = ""
                        End If


                        '=================================================================================================


                    Else
                        ' The date-wise branch writes to row i, the row just added. With Rows 2 on
                        ' entry, the first record fills row 2 and row 1 stays as the resize
                        ' routine left it.
                        If IsDBNull(rs.Fields("Billno").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 0) = rs.Fields("Billno").Value
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 0) = ""
                        End If
                        ' Bill dates here use a two-digit year (dd/MM/yy), while the payment and
                        ' clearing dates further down use four digits.
                        If IsDBNull(rs.Fields("Billdate").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 1) = Format(rs.Fields("Billdate").Value, "dd/MM/yy")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 1) = 0
                        End If
                        If IsDBNull(rs.Fields("Party").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 2) = rs.Fields("Party").Value
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 2) = ""
                        End If
                        If IsDBNull(rs.Fields("Billgross").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 3) = Format(rs.Fields("Billgross").Value, "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 3) = 0
                        End If
                        If IsDBNull(rs.Fields("BillPaid").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 4) = Format(rs.Fields("BillPaid").Value, "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 4) = 0
                        End If
                        ' Column 5 is the unpaid balance, Billgross minus BillPaid, read back from
                        ' the cells just written. For example, 1500.00 - 600.00 gives 900, which
                        ' the next line reformats to 900.00.
                        .MSHFlexGrid1.TextMatrix(i, 5) = Val(.MSHFlexGrid1.TextMatrix(i, 3)) - Val(.MSHFlexGrid1.TextMatrix(i, 4))

                        ' The reformat is needed because the subtraction yields a plain number
                        ' without fixed decimals.
                        .MSHFlexGrid1.TextMatrix(i, 5) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 5)), "########0.00")
                        If IsDBNull(rs.Fields("Total").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 6) = Format(rs.Fields("Total").Value, "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 6) = 0
                        End If
                        If IsDBNull(rs.Fields("Discount").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 7) = Format(rs.Fields("Discount").Value, "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 7) = 0
                        End If
                        If IsDBNull(rs.Fields("Gross").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 13) = Format(rs.Fields("Gross").Value, "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 13) = 0
                        End If
                        ' The payment-mode code maps to a label: C is CASH, H is CHEQUE, D is
                        ' DRAFT and E is ECS. Any other code leaves column 8 as it was.
                        If rs.Fields("Mop").Value = "C" Then
                            .MSHFlexGrid1.TextMatrix(i, 8) = "CASH"
                        End If
                        If rs.Fields("Mop").Value = "H" Then
                            .MSHFlexGrid1.TextMatrix(i, 8) = "CHEQUE"
                        End If
                        If rs.Fields("Mop").Value = "D" Then
                            .MSHFlexGrid1.TextMatrix(i, 8) = "DRAFT"
                        End If
                        If rs.Fields("Mop").Value = "E" Then
                            .MSHFlexGrid1.TextMatrix(i, 8) = "ECS"
                        End If
                        ' This test runs last, so B, or any positive cheque amount, overrides the
                        ' earlier label. For example, Mop "C" with ChqAmt 200 shows CASH/CHEQUE.
                        If rs.Fields("Mop").Value = "B" Or rs.Fields("ChqAmt").Value > 0 Then
                            .MSHFlexGrid1.TextMatrix(i, 8) = "CASH/CHEQUE"
                        End If
                        If IsDBNull(rs.Fields("Mopno").Value) = False Then
                            If rs.Fields("Mopno").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i, 9) = rs.Fields("Mopno").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(i, 9) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 9) = ""
                        End If

                        If IsDBNull(rs.Fields("Mopdate").Value) = False Then
                            If rs.Fields("Mopdate").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i, 10) = Format(rs.Fields("Mopdate").Value, "dd/MM/yyyy")
                            Else
                                .MSHFlexGrid1.TextMatrix(i, 10) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 10) = ""
                        End If

                        If IsDBNull(rs.Fields("Cleardate").Value) = False Then
                            If rs.Fields("Cleardate").Value.ToString <> "" Then
                                .MSHFlexGrid1.TextMatrix(i, 12) = Format(rs.Fields("Cleardate").Value, "dd/MM/yyyy")
                            Else
                                .MSHFlexGrid1.TextMatrix(i, 12) = ""
                            End If
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 12) = ""
                        End If
                        ' The cheque amount goes to column 11, between the payment date (10) and
                        ' the clearing date (12).
                        If IsDBNull(rs.Fields("ChqAmt").Value) = False Then
                            .MSHFlexGrid1.TextMatrix(i, 11) = Format(rs.Fields("ChqAmt").Value, "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 11) = 0
                        End If
                        ' Billdetails and BillType may hold several comma-separated entries; only
                        ' the first of each is shown in the grid.
                        If IsDBNull(rs.Fields("Billdetails").Value) = False Then
                            BillD = rs.Fields("Billdetails").Value
                        Else
                            BillD = ""
                        End If
                        ' Split on an empty string returns one empty element, so SplitResult(0)
                        ' below exists even when Billdetails was null. For example, "12,15,18"
                        ' gives "12".
                        SplitResult = Split(BillD, ",")

                        If IsDBNull(rs.Fields("BillType").Value) = False Then
                            BillT = rs.Fields("BillType").Value
                        Else
                            BillT = ""
                        End If

                        SplitResult1 = Split(BillT, ",")
                        ' Column 15 gets the first bill detail and column 16 the first bill type.
                        .MSHFlexGrid1.TextMatrix(i, 15) = SplitResult(0)
                        .MSHFlexGrid1.TextMatrix(i, 16) = SplitResult1(0)
                        ' The Pcode value is used directly as a condition, so any non-zero code is
                        ' written and a zero code writes 0.
                        If rs.Fields("Pcode").Value Then
                            .MSHFlexGrid1.TextMatrix(i, 17) = rs.Fields("Pcode").Value
                        Else
                            .MSHFlexGrid1.TextMatrix(i, 17) = 0
                        End If
                    End If
                    ' Without this MoveNext the loop would never reach EOF and would keep adding
                    ' rows for the same record.
                    rs.MoveNext()
                End While
                ' The header row is frozen only once the grid has more than one row, since
                ' FixedRows must stay below Rows.
                If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
                ' Relabelling the buttons to Modify marks the form as editing an existing entry,
                ' and Check3 is ticked again for this state.
                .Command3.Text = "&Modify"
                .Command1.Text = "Modify &Print"
                .Check3.Checked = True
            Else
                ' With no saved rows, the Option1 and Option2 states are not read from the
                ' database. The grid is laid out for whichever option is checked, and nothing is
                ' added to it.
                If .Option2.Checked = True Then
                    Call Sk_ResizePartyWiseBillCollectionGrid(Sk_FrmBillCollection)
                End If
                If .Option1.Checked = True Then
                    Call Sk_ResizeDateWiseBillCollectionGrid(Sk_FrmBillCollection)
                End If
                ' Accept labels and today's date in MaskEdBox2 put the form into new-entry mode,
                ' and Check3 is cleared, the opposite of the found case.
                .Command3.Text = "&Accept"
                .Command1.Text = "Accept &Print"
                .MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
                .Check3.Checked = False
            End If
            ' SK_GetTotalBillCollection runs in both the found and not-found paths, after the grid
            ' has its final content.
            Call SK_GetTotalBillCollection(Sk_FrmBillCollection)
        End With

        ' The locals are released before the normal exit so that the error handler below is
        ' reached only by an error.
        SplitResult1 = Nothing
        BillT = Nothing
        SplitResult = Nothing
        BillD = Nothing
        i = Nothing
        k = Nothing
        rs = Nothing
        sqlcmd = Nothing
        Exit Sub
ErrorHandler:
        ' Resume Next returns to the statement after the one that failed, so one bad field affects
        ' only its own control or cell.
        Resume Next
    End Sub

End Module
