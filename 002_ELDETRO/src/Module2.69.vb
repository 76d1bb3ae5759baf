' Builds a supplier account detail report on a caller's form by reading party, trade and ledger
' tables over ADO and filling that form's MSHFlexGrid1. The report period comes from the globals
' cdt1 and cdt2, or from a date-range dialog when those are not usable. Three Scripting.Dictionary
' maps keyed by party code are filled first, in order: the net balance before the period, then the
' period's debit total, then its credit total. Only after that does a name-ordered pass over
' supplier parties read those maps, so the maps must be complete before the grid rows are written.
' Each row shows an opening figure, period debits, period credits and a closing figure, and a
' yellow-highlighted totals row ends the grid before the form is shown.
Partial Module Module2
    ''' <summary>
    ''' myform is late-bound, so it must expose MSHFlexGrid1, Label3, Text and Show at run time.
    ''' Under On Error Resume Next any failing statement is skipped and execution continues with the
    ''' next one, so an error does not end the routine.
    ''' </summary>
    Public Sub SK_SupplierAcDetail_Direct(ByVal myform As Object)
        On Error Resume Next
        Dim FrmA, FrmB, FrmC
        FrmA = myform
        Dim cnn As New ADODB.Connection
        Dim rsa As New ADODB.Recordset
        Dim rsp As New ADODB.Recordset
        Dim rsr As New ADODB.Recordset
        ' Only the three dictionaries are declared here; they are created after the connection
        ' opens. In VB.NET one As clause applies to every name in a comma list, so these three are
        ' Object, as the amounts below are Double and the query strings are String.
        Dim drd, crd, cbd As Object
        Dim pcode As Long
        Dim amt, dramt, cramt, camt, tdr As Double
        ' These hold the running totals for the final row and start at 0. They only grow for
        ' suppliers that actually get a grid row.
        Dim tot1, tot2, tot3, tot4 As Double
        Dim rcode As Object
        Dim sstr, sstr1 As String

        sstr = String.Empty : sstr1 = String.Empty
        ' When UseReportDateUniv is off, the dialog always runs. When it is on, the dialog runs
        ' only if either global is not a date, or equals the bare-midnight value that CDate gives
        ' for a date that was never set.
        If Not UseReportDateUniv Then
            ' A dialog result of 5 ends the routine before the connection opens or the grid is
            ' touched.
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        Else
            If Not IsDate(cdt1) Or cdt1 = CDate("12:00:00 AM") Or Not IsDate(cdt2) Or cdt2 = CDate("12:00:00 AM") Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
            End If
        End If
        ' FrmC holds the start date and FrmB the end date. Both are formatted month-first because
        ' Access SQL reads #...# date literals that way, whatever the machine's locale.
        FrmC = Format(cdt1, "MM/dd/yyyy") : FrmB = Format(cdt2, "MM/dd/yyyy")
        cnn.Open(ADOStrcnn)
        ' All three maps are keyed by CStr(pcode), so every lookup below must use the same string
        ' form of the numeric code.
        drd = CreateObject("Scripting.Dictionary")
        crd = CreateObject("Scripting.Dictionary")
        cbd = CreateObject("Scripting.Dictionary")


        ' After Clear, Rows = 2 leaves header row 0 plus an empty row 1. Rows are then appended at
        ' the current Rows count, so row 1 stays blank and the first supplier lands in row 2.
        FrmA.MSHFlexGrid1.Clear()
        FrmA.MSHFlexGrid1.Rows = 2
        FrmA.MSHFlexGrid1.set_Cols(14)

        FrmA.MSHFlexGrid1.set_TextMatrix(0, 0, "SUPPLIER / COMPANY NAME")
        FrmA.MSHFlexGrid1.set_ColWidth(0, 3200)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 1, "ADDRESS1")
        FrmA.MSHFlexGrid1.set_ColWidth(1, 2800)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 2, "ADDRESS2")
        FrmA.MSHFlexGrid1.set_ColWidth(2, 2200)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 3, "CITY")
        FrmA.MSHFlexGrid1.set_ColWidth(3, 1800)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 4, "PHONE1")
        FrmA.MSHFlexGrid1.set_ColWidth(4, 1500)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 5, "PHONE2")
        FrmA.MSHFlexGrid1.set_ColWidth(5, 1500)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 6, "PHONE3")
        FrmA.MSHFlexGrid1.set_ColWidth(6, 1500)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 7, "OPENING AMT")
        FrmA.MSHFlexGrid1.set_ColWidth(7, 1600)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 8, "DEBIT AMT")
        FrmA.MSHFlexGrid1.set_ColWidth(8, 1400)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 9, "CREDIT AMT")
        FrmA.MSHFlexGrid1.set_ColWidth(9, 1400)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 10, "CLOSING AMT")
        FrmA.MSHFlexGrid1.set_ColWidth(10, 1600)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 11, "CONTACT PERSON")
        FrmA.MSHFlexGrid1.set_ColWidth(11, 2000)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 12, "TRANSPORT")
        FrmA.MSHFlexGrid1.set_ColWidth(12, 1800)
        FrmA.MSHFlexGrid1.set_TextMatrix(0, 13, "CREATION DATE")
        FrmA.MSHFlexGrid1.set_ColWidth(13, 1500)
        '-------Drd---------
        sstr = "SELECT Party.Pcode, IIf(IsNull(Party.dropening),0,Party.dropening) As DrAmt, IIf(IsNull(Party.cropening),0,Party.cropening) As CrAmt FROM Party WHERE Party.supplier = -1 " & _
               "UNION ALL SELECT Purchase.Pcode, 0, Purchase.Gross FROM Purchase WHERE Purchase.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Purchase.Sdate < #" & FrmC & "# " & _
               "UNION ALL SELECT Transferin.Pcode, 0, Transferin.Gross FROM Transferin WHERE Transferin.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Transferin.Sdate < #" & FrmC & "# And Transferin.postinginaccount = True " & _
               "UNION ALL SELECT Sale.Pcode, Sale.Gross, 0 FROM Sale WHERE Sale.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Sale.Invdate < #" & FrmC & "# " & _
               "UNION ALL SELECT Transferout.Pcode, Transferout.Gross, 0 FROM Transferout WHERE Transferout.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Transferout.Invdate < #" & FrmC & "# And Transferout.postinginaccount = True " & _
               "UNION ALL SELECT Credit.Pcode, 0, Credit.Gross FROM Credit WHERE Credit.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Credit.Creditdate < #" & FrmC & "# And Credit.postinginaccount = True " & _
               "UNION ALL SELECT Debit.Pcode, Debit.Gross, 0 FROM Debit WHERE Debit.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Debit.Creditdate < #" & FrmC & "# And Debit.postinginaccount = True " & _
               "UNION ALL SELECT [Moneydetail].Pcode, IIf(IsNull([Moneydetail].Dramount),0,[Moneydetail].Dramount), IIf(IsNull([Moneydetail].Cramount),0,[Moneydetail].Cramount) FROM [Money] INNER JOIN [Moneydetail] ON [Money].Mno = [Moneydetail].Mno WHERE [Moneydetail].Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And [Money].Mdate < #" & FrmC & "# " & _
               "UNION ALL SELECT [Voucherdetail].Pcode, IIf(IsNull([Voucherdetail].Dramount),0,[Voucherdetail].Dramount), IIf(IsNull([Voucherdetail].Cramount),0,[Voucherdetail].Cramount) FROM [Voucher] INNER JOIN [Voucherdetail] ON [Voucher].Mno = [Voucherdetail].Mno WHERE [Voucherdetail].Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And [Voucher].Mdate < #" & FrmC & "# " & _
               "UNION ALL SELECT [Journaldetail].Pcode, IIf(IsNull([Journaldetail].Dramount),0,[Journaldetail].Dramount), IIf(IsNull([Journaldetail].Cramount),0,[Journaldetail].Cramount) FROM [Journal] INNER JOIN [Journaldetail] ON [Journal].Mno = [Journaldetail].Mno WHERE [Journaldetail].Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And [Journal].Mdate < #" & FrmC & "# " & _
               "ORDER BY 1"
        ' The opening query unions each supplier's stored dropening/cropening with every entry
        ' dated strictly before the start date. Purchases, posted transfers in and posted credits
        ' count as credit; sales, posted transfers out and posted debits count as debit. Money,
        ' voucher and journal detail lines carry their own Dr/Cr amounts, with nulls read as 0.
        ' supplier = -1 is Access's True. A static cursor is used so that RecordCount holds a real
        ' count.
        rsa.Open(sstr, cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsa.RecordCount > 0 Then
            rsa.MoveFirst()
            Do While Not rsa.EOF
                pcode = Val(rsa.Fields("Pcode").Value)
                dramt = 0 : cramt = 0 : amt = 0

                ' drd keeps one signed net per party: debit minus credit. For example, opening dr
                ' 0 and cr 500 gives -500; a later sale row of 200 adds 200 - 0, leaving -300.
                ' That value is shown as 300.00 CR.
                If drd.Exists(CStr(pcode)) = True Then
                    dramt = Val(drd.Item(CStr(pcode)))
                End If
                If Not IsDBNull(rsa.Fields("DrAmt").Value) Then
                    amt = Val(rsa.Fields("DrAmt").Value)
                End If
                If Not IsDBNull(rsa.Fields("CrAmt").Value) Then
                    cramt = Val(rsa.Fields("CrAmt").Value)
                End If
                ' Assigning Item on a key that is missing adds the key to a Scripting.Dictionary,
                ' so no Exists/Add branch is needed here.
                drd.Item(CStr(pcode)) = dramt + amt - cramt
TheEnd1:
                rsa.MoveNext()
            Loop
        End If
        rsa.Close()
        '---------------------------
        sstr1 = "SELECT Purchase.Pcode, 0 As DrAmt, Purchase.Gross As CrAmt FROM Purchase WHERE Purchase.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Purchase.Sdate Between #" & FrmC & "# And #" & FrmB & "# " & _
               "UNION ALL SELECT Transferin.Pcode, 0, Transferin.Gross FROM Transferin WHERE Transferin.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Transferin.Sdate Between #" & FrmC & "# And #" & FrmB & "# And Transferin.postinginaccount = True " & _
               "UNION ALL SELECT Sale.Pcode, Sale.Gross, 0 FROM Sale WHERE Sale.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Sale.Invdate Between #" & FrmC & "# And #" & FrmB & "# " & _
               "UNION ALL SELECT Transferout.Pcode, Transferout.Gross, 0 FROM Transferout WHERE Transferout.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Transferout.Invdate Between #" & FrmC & "# And #" & FrmB & "# And Transferout.postinginaccount = True " & _
               "UNION ALL SELECT Credit.Pcode, 0, Credit.Gross FROM Credit WHERE Credit.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Credit.Creditdate Between #" & FrmC & "# And #" & FrmB & "# And Credit.postinginaccount = True " & _
               "UNION ALL SELECT Debit.Pcode, Debit.Gross, 0 FROM Debit WHERE Debit.Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And Debit.Creditdate Between #" & FrmC & "# And #" & FrmB & "# And Debit.postinginaccount = True " & _
               "UNION ALL SELECT [Moneydetail].Pcode, IIf(IsNull([Moneydetail].Dramount),0,[Moneydetail].Dramount), IIf(IsNull([Moneydetail].Cramount),0,[Moneydetail].Cramount) FROM [Money] INNER JOIN [Moneydetail] ON [Money].Mno = [Moneydetail].Mno WHERE [Moneydetail].Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And [Money].Mdate Between #" & FrmC & "# And #" & FrmB & "# " & _
               "UNION ALL SELECT [Voucherdetail].Pcode, IIf(IsNull([Voucherdetail].Dramount),0,[Voucherdetail].Dramount), IIf(IsNull([Voucherdetail].Cramount),0,[Voucherdetail].Cramount) FROM [Voucher] INNER JOIN [Voucherdetail] ON [Voucher].Mno = [Voucherdetail].Mno WHERE [Voucherdetail].Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And [Voucher].Mdate Between #" & FrmC & "# And #" & FrmB & "# " & _
               "UNION ALL SELECT [Journaldetail].Pcode, IIf(IsNull([Journaldetail].Dramount),0,[Journaldetail].Dramount), IIf(IsNull([Journaldetail].Cramount),0,[Journaldetail].Cramount) FROM [Journal] INNER JOIN [Journaldetail] ON [Journal].Mno = [Journaldetail].Mno WHERE [Journaldetail].Pcode In (SELECT Pcode FROM Party WHERE supplier = -1) And [Journal].Mdate Between #" & FrmC & "# And #" & FrmB & "# " & _
               "ORDER BY 1"
        ' The period query reads the same sources as the opening query but uses Between, which is
        ' inclusive of both ends, and has no opening-balance branch. Because the opening query
        ' uses < start, an entry dated exactly on the start date is counted once, in the period.
        rsr.Open(sstr1, cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsr.RecordCount > 0 Then
            rsr.MoveFirst()
            Do While Not rsr.EOF
                pcode = Val(rsr.Fields("Pcode").Value)
                dramt = 0 : cramt = 0
                If Not IsDBNull(rsr.Fields("DrAmt").Value) Then
                    dramt = Val(rsr.Fields("DrAmt").Value)
                End If
                If Not IsDBNull(rsr.Fields("CrAmt").Value) Then
                    cramt = Val(rsr.Fields("CrAmt").Value)
                End If
                ' Unlike drd, the period keeps debits (crd) and credits (cbd) in separate maps,
                ' because the grid shows each one on its own. For example, a sale of 100 and a
                ' purchase of 400 give crd = 100 and cbd = 400 for that party.
                If crd.Exists(CStr(pcode)) = False Then
                    crd.Add(CStr(pcode), dramt)
                Else
                    crd.Item(CStr(pcode)) = Val(crd.Item(CStr(pcode))) + dramt
                End If
                If cbd.Exists(CStr(pcode)) = False Then
                    cbd.Add(CStr(pcode), cramt)
                Else
                    cbd.Item(CStr(pcode)) = Val(cbd.Item(CStr(pcode))) + cramt
                End If
TheEnd2:
                rsr.MoveNext()
            Loop
        End If
        rsr.Close()
        '---------------------------
        rsp.Open("Select Pcode, Pname, Address1, Address2, City, Phone1, Phone2, Phone3, ContactPerson, Transport, Cdate From Party Where supplier = -1 Order By Pname", cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' With no supplier parties, the routine closes and returns. Sk_HideProgressWnd is not
        ' called and the form is not shown.
        If rsp.RecordCount = 0 Then
            rsp.Close() : cnn.Close()
            Exit Sub
        Else
            rsp.MoveFirst()
            Do While Not rsp.EOF
                pcode = Val(rsp.Fields("Pcode").Value)
                dramt = 0 : cramt = 0 : camt = 0
                If drd.Exists(CStr(pcode)) = True Then
                    dramt = Val(drd.Item(CStr(pcode)))
                End If
                If crd.Exists(CStr(pcode)) = True Then
                    cramt = Val(crd.Item(CStr(pcode)))
                End If
                If cbd.Exists(CStr(pcode)) = True Then
                    camt = Val(cbd.Item(CStr(pcode)))
                End If
                ' The closing figure is the opening net plus period debits minus period credits.
                ' With the example values above, -300 + 100 - 400 = -600, which shows as 600.00
                ' CR.
                tdr = dramt + cramt - camt

                ' A supplier whose opening net is exactly 0 and who had no period entries gets no
                ' row, even if older entries exist that cancel out.
                If dramt <> 0 Or cramt <> 0 Or camt <> 0 Then
                    ' The new row's index is the current row count, and the grid then grows by one
                    ' to make room for it.
                    rcode = FrmA.MSHFlexGrid1.Rows
                    FrmA.MSHFlexGrid1.Rows = rcode + 1

                    FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 0, rsp.Fields("Pname").Value)
                    If Not IsDBNull(rsp.Fields("Address1").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 1, rsp.Fields("Address1").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("Address2").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 2, rsp.Fields("Address2").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("City").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 3, rsp.Fields("City").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("Phone1").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 4, rsp.Fields("Phone1").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("Phone2").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 5, rsp.Fields("Phone2").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("Phone3").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 6, rsp.Fields("Phone3").Value)
                    End If
                    ' The sign chooses the suffix and the value is shown as a magnitude; a zero
                    ' opening shows as 0.00 DR. Columns 8 and 9 are period totals and are shown
                    ' without a suffix.
                    If dramt >= 0 Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 7, Format(dramt, "########0.00") & " DR")
                    Else
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 7, Format((dramt * -1), "########0.00") & " CR")
                    End If
                    FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 8, Format(cramt, "########0.00"))
                    FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 9, Format(camt, "########0.00"))
                    If tdr >= 0 Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 10, Format(tdr, "########0.00") & " DR")
                    Else
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 10, Format((tdr * -1), "########0.00") & " CR")
                    End If
                    If Not IsDBNull(rsp.Fields("ContactPerson").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 11, rsp.Fields("ContactPerson").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("Transport").Value) Then
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 12, rsp.Fields("Transport").Value)
                    End If
                    If Not IsDBNull(rsp.Fields("Cdate").Value) Then
                        ' The creation date is shown day-first (dd/MM/yy), unlike the month-first
                        ' dates built for the SQL.
                        FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 13, Format(rsp.Fields("Cdate").Value, "dd/MM/yy"))
                    End If
                    '-----------------------------------
                    tot1 = tot1 + dramt : tot2 = tot2 + cramt : tot3 = tot3 + camt : tot4 = tot4 + tdr
                End If
                rsp.MoveNext()
            Loop
            ' The totals row is appended even when no supplier qualified. In that case it lands in
            ' row 2 and shows 0.00 DR for both the opening and closing columns.
            rcode = FrmA.MSHFlexGrid1.Rows
            FrmA.MSHFlexGrid1.Rows = rcode + 1
            FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 0, "TOTAL :")
            If tot1 >= 0 Then
                FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 7, Format(tot1, "########0.00") & " DR")
            Else
                FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 7, Format((tot1 * -1), "########0.00") & " CR")
            End If
            FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 8, Format(tot2, "########0.00"))
            FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 9, Format(tot3, "########0.00"))
            If tot4 >= 0 Then
                FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 10, Format(tot4, "########0.00") & " DR")
            Else
                FrmA.MSHFlexGrid1.set_TextMatrix(rcode, 10, Format((tot4 * -1), "########0.00") & " CR")
            End If

            ' CellBackColor colours the cell picked by the current Row and Col. Each column
            ' therefore has to be selected in turn before it is coloured.
            FrmA.MSHFlexGrid1.Row = rcode : FrmA.MSHFlexGrid1.Col = 7
            FrmA.MSHFlexGrid1.CellBackColor = Color.Yellow
            FrmA.MSHFlexGrid1.Col = 8
            FrmA.MSHFlexGrid1.CellBackColor = Color.Yellow
            FrmA.MSHFlexGrid1.Col = 9
            FrmA.MSHFlexGrid1.CellBackColor = Color.Yellow
            FrmA.MSHFlexGrid1.Col = 10
            FrmA.MSHFlexGrid1.CellBackColor = Color.Yellow

            ' rsa and rsr were closed after their own loops, so only the party recordset and the
            ' connection remain open at this point.
            rsp.Close() : cnn.Close()
            FrmA.Label3.Text = "Supplier/Ac [Detail] From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
            FrmA.Text = "Supplier/Ac [Detail]"
            Sk_ModGlobalForDAO.Sk_HideProgressWnd()
            FrmA.Show()
            ' This only drops the local reference; the form that was just shown stays open.
            FrmA = Nothing
        End If
    End Sub
End Module
