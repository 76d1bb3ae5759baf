' Handles key presses in the sale invoice number box of the sale entry form. Insert generates a
' fresh invoice number and resets the header fields, F2 opens a searchable grid of past invoices,
' and navigation keys or Alt shortcuts step between saved invoices and reload their distribution
' data. Text5 holds the current number and Text78 the last generated one, and the
' AccessibleDescription of each box serves as a busy flag that blocks re-entry while DoEvents lets
' other messages through. Presses that are not cut short end by saving the number, syncing the
' command buttons through asLockSale_Reg and the Frame6 tag, and trimming a daily log file under
' the startup folder.
Imports ADODB
Imports System.Math
Imports System.IO
Imports System.Management
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.Win32
Imports System.Net.NetworkInformation

Partial Class Form3
    Inherits System.Windows.Forms.Form

#Region "PMS Form-3"


    ''' <summary>
    ''' Runs on every key release in Text5, with its stages in a fixed order: re-entry check, F2
    ''' navigation call, navigation-key reload, Insert number generation, F2 selection grid, a
    ''' Prev/Save pass for non-F2 keys, button state, flag reset and log housekeeping. The key tests
    ''' are separate If blocks, so one key can pass through several of them; Insert, for example,
    ''' reaches the Insert block, the later flag set and the Prev/Save pass.
    ''' </summary>
    Public Sub Text5_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
        ' With On Error Resume Next, a failing statement, such as a missing Mytable328 field or a
        ' database error raised inside a helper, is skipped and the next one runs, so the flag
        ' reset and log housekeeping near the end are still reached.
        On Error Resume Next

        ' Placed before the busy-flag check, so asEnsureSaleDialogObjects runs on every key
        ' release, including releases that are then turned away.
        asEnsureSaleDialogObjects()

        ' nowBlocK collects a labelled timestamp after each stage ("1:", "3-1:", "11-4:" and so
        ' on) so the time between stages can be compared; the "hh:mm:ss tt" format gives a 12-hour
        ' clock with AM/PM.
        Dim nowBlocK As System.Text.StringBuilder
        nowBlocK = New System.Text.StringBuilder()
        nowBlocK.Append("1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        ' A value of "1" means an earlier run of this handler is still in progress, because that
        ' run set the flag before calling DoEvents. A nested KeyUp delivered by DoEvents therefore
        ' exits here instead of repeating the database work.
        If Text5.AccessibleDescription IsNot Nothing Then
            If Text5.AccessibleDescription = "1" Then Exit Sub
        End If
        nowBlocK.Append("2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        Dim SampleReg As Object
        Dim F2Selection As Object
        Dim queryF2 As String
        Dim Sno2 As Integer
        ' For F2, the previous-number helper is called first. When the series combo Combo17 is
        ' visible, its text and flag 1 are passed; otherwise an empty series and 0 are passed. The
        ' same pair of calls runs again after the selection grid closes.
        If (e.KeyCode = System.Windows.Forms.Keys.F2) Then

            If (Combo17.Visible = True) Then
                Call SK_PrevMultiStrSnoDAO_SALE(Me, e.KeyCode, Me.Text5, Me.Combo17.Text, "Invno", "", "sale", pms.Db, Me.Text6.Text, "Invdate", 1, 0, 0, Me.Text78.Text, Val(Me.Text20.Text))
            Else
                Call SK_PrevMultiStrSnoDAO_SALE(Me, e.KeyCode, Me.Text5, "", "Invno", "", "sale", pms.Db, Me.Text6.Text, "Invdate", 0, 0, 0, Me.Text78.Text, Val(Me.Text20.Text))

            End If
        End If
        nowBlocK.Append("3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        ' Up, Down, PageUp, PageDown and the Alt+M, Alt+P, Alt+Q and Alt+D shortcuts are treated
        ' as moves to another invoice. Comparison binds tighter than And, so each Alt term reads
        ' as e.Alt And (KeyCode = letter). The plain Or evaluates every term.
        If e.KeyCode = System.Windows.Forms.Keys.Up Or e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = System.Windows.Forms.Keys.PageUp Or e.KeyCode = System.Windows.Forms.Keys.PageDown Or (e.Alt And e.KeyCode = System.Windows.Forms.Keys.M) Or (e.Alt And e.KeyCode = System.Windows.Forms.Keys.P) Or (e.Alt And e.KeyCode = System.Windows.Forms.Keys.Q) Or (e.Alt And e.KeyCode = System.Windows.Forms.Keys.D) Then
            ' Set before DoEvents so that KeyUp events dispatched while DoEvents runs are turned
            ' away by the check at the top.
            Text5.AccessibleDescription = "1"
            System.Windows.Forms.Application.DoEvents()

            ' The reload runs only when Check2 is checked and LockInvNo is 3. The number is
            ' checked against Text78 and saved, then the distribution, return and
            ' distribution-control areas are cleared, and DistributionEditRead refills them for
            ' the invoice now in Text5. Clearing comes first so values from the previous invoice
            ' do not stay where the new invoice has none.
            If Check2.CheckState = 1 And Mytable328.Fields("LockInvNo").Value = 3 Then
                nowBlocK.Append("3-1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)

                Call SK_CheckMultiStrSnoDAOForSale(Me.Text5, Me.Text78, "invno", "", "sale", pms.Db, Me.Handle.ToInt32)
                nowBlocK.Append("3-2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call SK_SavemultiStrSnoDAO(Me.Text5, "invno", "sale", pms.Db, Me.Handle.ToInt32)
                nowBlocK.Append("3-3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call DistributionClear(Me)
                nowBlocK.Append("3-4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call Rk_ReturnClear(frmSaleF5)
                nowBlocK.Append("3-5: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                nowBlocK.Append("3-6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call DistributionEditRead(Me, Me.Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
                nowBlocK.Append("3-7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
            End If
        End If
        nowBlocK.Append("4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        ' Insert starts a new invoice. If pmsPreventMultiInsertKeyPressForInvoiceNoGeneration
        ' returns True for this number and window handle, the handler returns at once, before the
        ' busy flag is set, so nothing below runs for that press.
        If (e.KeyCode = System.Windows.Forms.Keys.Insert) Then
            If pmsessgb.pmsPreventMultiInsertKeyPressForInvoiceNoGeneration(Text5.Text, Me.Handle.ToInt32) = True Then Exit Sub
            Text5.AccessibleDescription = "1"
            System.Windows.Forms.Application.DoEvents()
            ' The mask is removed so the empty text is accepted, then it is restored as ##/##/####
            ' and filled with today's date. The "dd/MM/yyyy" format yields two, two and four
            ' digits, which fit the mask's slots exactly.
            Text6.Mask = ""
            Text6.Text = ""
            Text6.Mask = "##/##/####"
            Text6.Text = Format(Today, "dd/MM/yyyy")

            TextParty.Text = ""
            Combo25.Text = ""
            ' The default payment type comes from the defaultcashcredit setting: True gives Cash,
            ' and any other value gives Credit.
            If Mytable328.Fields("defaultcashcredit").Value = True Then
                Combo9.Text = "Cash"
            Else
                Combo9.Text = "Credit"
            End If

            ' This runs after the default cash/credit setting, so pmsIxvalinEnt always forces
            ' Credit.
            If pmsIxvalinEnt = True Then
                Combo9.Text = "Credit"
            End If

            ' With Check2 checked, LockInvNo 3 checks the number and reloads the distribution data
            ' as in the navigation path, but without saving first. LockInvNo 0 runs only the
            ' check. Any other LockInvNo value skips both.
            If Check2.CheckState = 1 And Mytable328.Fields("LockInvNo").Value = 3 Then
                Call SK_CheckMultiStrSnoDAOForSale(Me.Text5, Me.Text78, "invno", "", "sale", pms.Db, Me.Handle.ToInt32)
                Call DistributionClear(Me)

                Call Rk_ReturnClear(frmSaleF5)
                Call Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                Call DistributionEditRead(Me, Me.Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
            ElseIf Check2.CheckState = 1 And Mytable328.Fields("LockInvNo").Value = 0 Then
                Call SK_CheckMultiStrSnoDAOForSale(Me.Text5, Me.Text78, "invno", "", "sale", pms.Db, Me.Handle.ToInt32)
            End If
            ' Text78 holds the number generated by the previous Insert. When Text5 now shows a
            ' different number, both numbers go to DM_RejectSale. When they are equal only the
            ' second call runs, so one number is not passed twice in the same press.
            If Text78.Text <> Text5.Text Then
                Call pmsessgb.DM_RejectSale(Me.Text5.Text, Me.Combo17.Text, Me.Handle.ToInt32, 1, (Me.Text5.Text.Trim))
            End If
            Call pmsessgb.DM_RejectSale(Me.Text78.Text, Me.Combo17.Text, Me.Handle.ToInt32, 1, Me.Text5.Text.Trim)
            ' Text78 gets its own busy flag while the new number is generated into Text5; both
            ' flags are cleared together near the end of the handler.
            Text78.AccessibleDescription = "1"
            Call pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(Me.Text5, Me.Combo17.Text, Me.Text6.Text, Me.Text78.Text, 0, Me.Handle.ToInt32, True)
            ' Copying the new number into Text78 gives the next Insert press the value it compares
            ' Text5 against.
            Text78.Text = Text5.Text

        End If
        nowBlocK.Append("5: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)

        Dim pmsTable As New DataTable

        If e.KeyCode = System.Windows.Forms.Keys.F2 Then
            Dim tblOhh As String = " "
            Dim Stx As String
            Dim ColWidth1 As String
            Dim ColAlign1 As String

            ' Any SALE row in billseries means bill series are in use. Series name and series
            ' number columns are then added to the grid, and the numeric sort on invoice numbers
            ' starts after the series prefix.
            pmsTable = pmsFillDataTable("select * from billseries where billtype='SALE'", pms.ADOStrcnn)


            ' Counts the salesreturndetail rows; the SALES RETURN column is added only when more
            ' than 10 exist. For example, 11 rows set salesrtn to True, while 10 rows or an empty
            ' table leave it False.
            queryF2 = "Select count(*) from salesreturndetail"
            Dim Dt As DataTable
            Dt = New DataTable
            Dt = pmsFillDataTable(queryF2, pms.ADOStrcnn)
            Dim salesrtn As Boolean = False
            If Dt.Rows.Count > 0 Then
                If Dt.Rows(0).Item(0) > 10 Then
                    salesrtn = True
                End If
            End If
            queryF2 = ""

            ' Grid headings, widths and alignments are chosen from three switches: billseries rows
            ' present, salespersonshow not 0 (adds SALESMAN), and salesrtn (adds SALES RETURN).
            ' Each heading list is a comma-separated string matched by position to its width and
            ' alignment strings.
            If Not pmsIxvalinEnt Then
                If Not (pmsTable.Rows.Count <= 0) Then
                    If Mytable328.Fields("salespersonshow").Value = 0 Then
                        If salesrtn = True Then
                            Stx = "INVNO,DATE,TIME,PARTY NAME,GROSS,NO. OF ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2, REMARKS,PRINT,SERIES,I-NO,SALES RETURN"
                            ColWidth1 = "1500,1300,1300,3000,1500,1500,1500,1500,2000,3000,2000,1000,1000,2000,2000"
                            ColAlign1 = "1,1,1,1,7,7,1,1,1,1,1,1,7,7,7"
                        Else
                            Stx = "INVNO,DATE,TIME,PARTY NAME,GROSS,NO. OF ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2, REMARKS,PRINT,SERIES,I-NO"
                            ColWidth1 = "1500,1300,1300,3000,1500,1500,1500,1500,2000,3000,2000,1000,1000,2000"
                            ColAlign1 = "1,1,1,1,7,7,1,1,1,1,1,1,1,7"
                        End If
                        ' Sno2 is the start position given to mid() when sorting, so the series
                        ' prefix is skipped. With BillSeriesSize 3 and invno "AB15", mid gives
                        ' "15" and val gives 15. "AB9" gives 9, so it sorts before "AB15" instead
                        ' of after it as plain text would.
                        Sno2 = pms.Mytable328.Fields("BillSeriesSize").Value
                        ' tblOhh is spliced into both the SELECT list and the GROUP BY list. This
                        ' adds the series columns to the grid and keeps the grouped queries valid,
                        ' because Access requires every non-aggregated column to be grouped.
                        tblOhh = ", sale.SeriesName, sale.CSNO "
                    Else
                        If salesrtn = True Then
                            Stx = "INVNO,Date,TIME,PARTY NAME,SALESMAN,GROSS,NO. Of ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2, REMARKS,PRINT,SERIES,I-NO,SALES Return"
                            ColWidth1 = "1500,1300,1300,3000,2500,1500,1500,1500,1500,2000,3000,2000,1000,1000,2000,2000"
                            ColAlign1 = "1,1,1,1,1,7,7,1,1,1,1,1,1,1,7,7,7"
                        Else
                            Stx = "INVNO,Date,TIME,PARTY NAME,SALESMAN,GROSS,NO. Of ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2, REMARKS,PRINT,SERIES,I-NO"
                            ColWidth1 = "1500,1300,1300,3000,2500,1500,1500,1500,1500,2000,3000,2000,1000,1000,2000"
                            ColAlign1 = "1,1,1,1,1,7,7,1,1,1,1,1,1,1,7"
                        End If
                        Sno2 = pms.Mytable328.Fields("BillSeriesSize").Value
                        tblOhh = ", sale.SeriesName, sale.CSNO "
                    End If
                Else
                    If Mytable328.Fields("salespersonshow").Value = 0 Then
                        If salesrtn = True Then
                            Stx = "INVNO,Date,TIME,PARTY NAME,GROSS,NO. Of ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2,REMARKS,PRINT,SALES Return"
                            ColWidth1 = "1500,1300,1300,3000,1500,1500,1500,1500,2000,3000,2000,1000,2000"
                            ColAlign1 = "1,1,1,1,7,7,1,1,1,1,1,7,1"
                        Else
                            Stx = "INVNO,Date,TIME,PARTY NAME,GROSS,NO. Of ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2,REMARKS,PRINT"
                            ColWidth1 = "1500,1300,1300,3000,1500,1500,1500,1500,2000,3000,1000,2000"
                            ColAlign1 = "1,1,1,1,7,7,1,1,1,1,1,1"
                        End If
                    Else
                        If salesrtn = True Then
                            Stx = "INVNO,Date,TIME,PARTY NAME,SALESMAN,GROSS,NO. Of ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2,REMARKS,PRINT,SALES Return"
                            ColWidth1 = "1500,1300,1300,3000,2500,1500,1500,1500,1500,2000,3000,1000,2000,2000"
                            ColAlign1 = "1,1,1,1,1,7,7,1,1,1,1,1,7,1"
                        Else
                            Stx = "INVNO,Date,TIME,PARTY NAME,SALESMAN,GROSS,NO. Of ITEMS,INV TYPE,PHONE,ADDRESS-1, ADDRESS-2,REMARKS,PRINT"
                            ColWidth1 = "1500,1300,1300,3000,2500,1500,1500,1500,1500,2000,3000,2000,1000"
                            ColAlign1 = "1,1,1,1,1,7,7,1,1,1,1,1,1"
                        End If
                    End If

                    ' Without bill series, mid starts at position 1 so the whole number is
                    ' converted ("125" gives 125). tblOhh stays a single space, which adds no
                    ' columns.
                    Sno2 = 1
                End If
                ' pmsTable is released only on this branch; the ixvalin branch still reads its row
                ' count.
                pmsTable = Nothing

                ' When comboascdsc is True, the oldest date and lowest number come first. Any
                ' other value puts the newest date and highest number first.
                If Mytable328.Fields("comboascdsc").Value = True Then
                    If Mytable328.Fields("salespersonshow").Value = 0 Then
                        If salesrtn = True Then
                            ' The sales return variant LEFT JOINs salesreturndetail on creditno,
                            ' so invoices without returns still appear with an empty total. GROUP
                            ' BY folds several return rows into one summed NetAmount per invoice.
                            ' The phone column prefers the sale's phone and falls back to the
                            ' party's phone when that is null or empty.
                            queryF2 = "Select sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'), party.pname As Party,  Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'), IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & "  ,Format(sum(salesreturndetail.NetAmount),'########0.00')  FROM (sale INNER JOIN party ON sale.pcode = party.pcode)  Left Join salesreturndetail on sale.invno = salesreturndetail.creditno group by sale.invno, sale.invdate, sale.invtime, party.pname ,sale.gross, sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy  " & tblOhh & " Order By invdate asc,val(mid(invno," + LTrim(Str(Sno2)) + ")) asc"
                        Else
                            queryF2 = "Select sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'), party.pname As Party,  Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'), IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & "  FROM (sale INNER JOIN party ON sale.pcode = party.pcode)  Order By invdate asc,val(mid(invno," + LTrim(Str(Sno2)) + ")) asc"
                        End If

                    Else
                        If salesrtn = True Then
                            ' The salesman variant joins Party a second time as Party_1 on
                            ' Salespersonno. The LEFT JOIN keeps sales whose salesperson code
                            ' matches no party; for those, SALESMAN shows empty.
                            queryF2 = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'), party.pname As Party,Party_1.Pname As Salesman,  Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'), IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & "  ,Format(sum(salesreturndetail.NetAmount),'########0.00')  FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) " &
                            " Left Join Party As Party_1 on Sale.Salespersonno = Party_1.Pcode)  Left Join salesreturndetail on sale.invno = salesreturndetail.creditno group by sale.invno, sale.invdate, sale.invtime, party.pname,Party_1.Pname ,sale.gross, sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy " & tblOhh & " Order By invdate asc,val(mid(invno," + LTrim(Str(Sno2)) + ")) asc"
                        Else
                            queryF2 = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'), party.pname As Party,Party_1.Pname As Salesman,  Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'), IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & " FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) " &
                            " Left Join Party As Party_1 on Sale.Salespersonno = Party_1.Pcode)  Order By invdate asc,val(mid(invno," + LTrim(Str(Sno2)) + ")) asc"
                        End If

                    End If
                Else
                    If Mytable328.Fields("salespersonshow").Value = 0 Then
                        If salesrtn = True Then
                            queryF2 = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'),  party.pname As Party, Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & " ,Format(sum(salesreturndetail.NetAmount),'########0.00')  FROM (sale INNER JOIN party On sale.pcode = party.pcode)  Left Join salesreturndetail On sale.invno = salesreturndetail.creditno group by sale.invno, sale.invdate, sale.invtime, party.pname,sale.gross, sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy " & tblOhh & " Order By invdate desc,val(mid(invno," + LTrim(Str(Sno2)) + ")) desc"
                        Else
                            queryF2 = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'),  party.pname As Party, Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & " FROM (sale INNER JOIN party On sale.pcode = party.pcode)  Order By invdate desc,val(mid(invno," + LTrim(Str(Sno2)) + ")) desc"
                        End If
                    Else
                        If salesrtn = True Then
                            queryF2 = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'),  party.pname As Party,Party_1.Pname As Salesman,  Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & " ,Format(sum(salesreturndetail.NetAmount),'########0.00')  FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) " & " Left Join Party As Party_1 on Sale.Salespersonno = Party_1.Pcode)  Left Join salesreturndetail on sale.invno = salesreturndetail.creditno group by sale.invno, sale.invdate, sale.invtime, party.pname,Party_1.Pname,sale.gross, sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy " & tblOhh & " Order By invdate desc,val(mid(invno," + LTrim(Str(Sno2)) + ")) desc"
                        Else
                            queryF2 = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy'), Format(sale.invtime,'HH:MM:SS AM/PM'),  party.pname As Party,Party_1.Pname As Salesman,  Format(sale.gross,'########0.00'), sale.noitem, iif(sale.invoicetype=1,'CASH','CREDIT'),  IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1), SALE.ADDRESS1, SALE.ADDRESS2,SALE.REMARKS,SALE.PrintCopy AS PRINT " & tblOhh & " FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) " & " Left Join Party As Party_1 on Sale.Salespersonno = Party_1.Pcode)  Order By invdate desc,val(mid(invno," + LTrim(Str(Sno2)) + ")) desc"
                        End If

                    End If
                End If
                ' strTime records the clock before and after the grid data is loaded.
                Dim strTime As String = Format(Now, "hh:mm:ss")

                ' Rows come first from G_Con1 through KE_as_TableDataListInDataTable. If that
                ' yields Nothing or no rows, the same query is retried on pms.G_Con. Only when the
                ' retry is also empty is the query logged, with a label naming this branch.
                JK_FrmSelectionF2.DataF2 = KE_as_TableDataListInDataTable(queryF2, G_Con1)

                If JK_FrmSelectionF2.DataF2 Is Nothing OrElse JK_FrmSelectionF2.DataF2.Rows.Count = 0 Then
                    JK_FrmSelectionF2.DataF2 = pmsFillDataTable(queryF2, pms.G_Con.ConnectionString)
                    If JK_FrmSelectionF2.DataF2 Is Nothing OrElse JK_FrmSelectionF2.DataF2.Rows.Count = 0 Then
                        asLogSaleF2Blank(queryF2, "Text5_KeyUp F2 normal branch")
                    End If
                End If

                strTime = strTime & vbCrLf & Format(Now, "hh:mm:ss")
                ' Headings, alignments and widths are registered under the key "DataF2", the same
                ' key that is then passed to JK_BindDataGridForF2 for the "SALE INVOICE SELECTION"
                ' grid.
                KbSetColWidthAndColAlign("DataF2", Stx, ColAlign1, ColWidth1)
                F2Selection = JK_BindDataGridForF2(Me.Text5, JK_FrmSelectionF2, JK_FrmSelectionF2.DataF2, 0, 0, "SALE INVOICE SELECTION", G_Con1, CType(Me.Text6, Windows.Forms.MaskedTextBox), ColWidth, ColAlign, , , , queryF2, , "DataF2")
                ' After the selection, Sk_MultiStrNoCreatableDAO tests whether the number now in
                ' Text5 can be used. On False it fills SampleReg with the holder of the
                ' reservation; that value is shown in a two-line message, and focus returns to
                ' Text5.
                If (Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Me.Text5, "invno", "", "sale", pms.Db, SampleReg, , )) = False Then
                    MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " & SampleReg & " ???", MsgBoxStyle.Information)
                    Text5.Focus()
                End If
            Else
                ' With pmsIxvalinEnt set, the grid lists sales grouped by product, party, godown
                ' and the linked quotation and order-in lines, with their quantities, under a
                ' fixed set of headings.
                Dim Stz As String
                Dim ColWidth2 As String
                Dim ColAlign2 As String
                Stz = "L.C.NO.,L.C.DATE,L.C QTY.,PRODUCT,PARTY,PARTY REF NO,MRO NO,MRO DATE,MRO QTY,GODOWN, GROSS ATM., REMARKS,SRO NO,SRO DATE,SRO QTY,QRO NO,QRO DATE,QRO QTY"
                ColWidth2 = "1500,1300,1000,3000,2500,1500,1500,1500,1500,2000,3000,2000,1000,1300,1000,1500,1300,1000"
                ColAlign2 = "1,1,3,1,1,1,1,1,3,1,7,1,1,3,3,1,1,3"
                If Not (pmsTable.Rows.Count <= 0) Then
                    Sno2 = pms.Mytable328.Fields("BillSeriesSize").Value
                    tblOhh = ", sale.SeriesName, sale.CSNO "
                Else
                    Sno2 = 1
                End If
                ' Both orderings put the newest invoice date first. comboascdsc only changes the
                ' invoice number order within a date: ascending when True, descending otherwise.
                ' Numbers here are compared as text, not through val.
                If Mytable328.Fields("comboascdsc").Value = True Then
                    ' The chain of LEFT JOINs keeps a sale even when it has no detail, product,
                    ' quotation or order. The order link turns a null Quotation.Orderno into 0
                    ' before VAL, so such a quotation joins on order 0. Each quantity adds the
                    ' free quantity to the billed quantity, and sqty sums that per group.
                    queryF2 = "SELECT distinct sale.invno, sale.invdate, sum(saledetail.quantity+saledetail.freequantity) AS sqty, product.pname, party.pname,party.PREFBY,orderin.refno,format(OrderIn.Validdate,'dd/MM/yyyy') as MRODATE,(OrderIndetail.quantity+OrderIndetail.Free) As MROQty,saledetail.godownname,Format(sale.gross,'########0.00') as GrossAmt, sale.remarks,orderin.sno as SRONO,Format(orderin.date,'dd/MM/yyyy') as SRODATE,(OrderIndetail.quantity+OrderIndetail.Free) As SROQty,Quotation.invno as QRONO,format(Quotation.invdate,'dd/MM/yyyy') as QRODATE,(QuotationDetail.quantity+QuotationDetail.freequantity) as QROQTY FROM ((((((sale LEFT JOIN saledetail ON sale.invno = saledetail.invno) LEFT JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN QuotationDetail ON sale.quotinvno = QuotationDetail.invno) LEFT JOIN Quotation ON QuotationDetail.invno = Quotation.invno) LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno))=ORDERIN.SNO) LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno  GROUP BY sale.invno, sale.invdate, product.pname, party.pname, orderin.refno ,OrderIn.Validdate,OrderIndetail.quantity,OrderIndetail.Free,saledetail.godownname,sale.gross,sale.remarks,orderin.sno,orderin.date,Quotation.invno,Quotation.invdate, QuotationDetail.quantity,QuotationDetail.freequantity,party.PREFBY Order By sale.invdate desc,sale.invno"
                Else
                    queryF2 = "SELECT distinct sale.invno, sale.invdate, sum(saledetail.quantity+saledetail.freequantity) AS sqty, product.pname, party.pname,party.PREFBY, orderin.refno,format(OrderIn.Validdate,'dd/MM/yyyy') as MRODATE,(OrderIndetail.quantity+OrderIndetail.Free) As MROQty,saledetail.godownname,Format(sale.gross,'########0.00') as GrossAmt, sale.remarks,orderin.sno as SRONO,Format(orderin.date,'dd/MM/yyyy') as SRODATE,(OrderIndetail.quantity+OrderIndetail.Free) As SROQty,Quotation.invno as QRONO,format(Quotation.invdate,'dd/MM/yyyy') as QRODATE,(QuotationDetail.quantity+QuotationDetail.freequantity) as QROQTY" &
                    " FROM ((((((sale LEFT JOIN saledetail ON sale.invno = saledetail.invno) LEFT JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN QuotationDetail ON sale.quotinvno = QuotationDetail.invno) LEFT JOIN Quotation ON QuotationDetail.invno = Quotation.invno) LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno))=ORDERIN.SNO) LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno  GROUP BY sale.invno, sale.invdate, product.pname, party.pname, orderin.refno ,OrderIn.Validdate,OrderIndetail.quantity,OrderIndetail.Free,saledetail.godownname,sale.gross,sale.remarks,orderin.sno,orderin.date,Quotation.invno,Quotation.invdate, QuotationDetail.quantity,QuotationDetail.freequantity,party.PREFBY Order By sale.invdate desc,sale.invno desc"
                End If

                ' Uses the same two-connection fallback as the other branch, logged under the
                ' ixvalin label when both attempts come back empty.
                JK_FrmSelectionF2.DataF2 = KE_as_TableDataListInDataTable(queryF2, G_Con1)

                If JK_FrmSelectionF2.DataF2 Is Nothing OrElse JK_FrmSelectionF2.DataF2.Rows.Count = 0 Then
                    JK_FrmSelectionF2.DataF2 = pmsFillDataTable(queryF2, pms.G_Con.ConnectionString)
                    If JK_FrmSelectionF2.DataF2 Is Nothing OrElse JK_FrmSelectionF2.DataF2.Rows.Count = 0 Then
                        asLogSaleF2Blank(queryF2, "Text5_KeyUp F2 ixvalin branch")
                    End If
                End If
                KbSetColWidthAndColAlign("DataF2", Stz, ColAlign2, ColWidth2)
                F2Selection = JK_BindDataGridForF2(Me.Text5, JK_FrmSelectionF2, JK_FrmSelectionF2.DataF2, 0, 0, "SALE INVOICE SELECTION", G_Con1, CType(Me.Text6, Windows.Forms.MaskedTextBox), ColWidth, ColAlign, , , , queryF2, , "DataF2")
                If (Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Me.Text5, "invno", "", "sale", pms.Db, SampleReg, , )) = False Then
                    MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " & SampleReg & " ???", MsgBoxStyle.Information)
                    Text5.Focus()
                End If
            End If

            nowBlocK.Append("6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
            nowBlocK.Append("7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
            ' After the grid closes, the previous-number helper runs again with the same series
            ' arguments, now on whatever number the selection left in Text5.
            If Combo17.Visible = True Then
                Call SK_PrevMultiStrSnoDAO_SALE(Me, e.KeyCode, Me.Text5, Me.Combo17.Text, "Invno", "", "sale", pms.Db, Me.Text6.Text, "Invdate", 1, 0, 0, Me.Text78.Text, Val(Me.Text20.Text))
            Else
                Call SK_PrevMultiStrSnoDAO_SALE(Me, e.KeyCode, Me.Text5, "", "Invno", "", "sale", pms.Db, Me.Text6.Text, "Invdate", 0, 0, 0, Me.Text78.Text, Val(Me.Text20.Text))
            End If
            nowBlocK.Append("8: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        End If

        nowBlocK.Append("9: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        nowBlocK.Append("10: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)

        ' Insert sets the busy flag again here because the Insert block can return early without
        ' setting it. The flag is cleared before the handler ends.
        If e.KeyCode = System.Windows.Forms.Keys.Insert Then

            Text5.AccessibleDescription = "1"
            System.Windows.Forms.Application.DoEvents()

        End If
        nowBlocK.Append("11: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        ' Every key other than F2 runs the previous-number helper and then SK_SavemultiStrSnoDAO
        ' for the number in Text5, with the same Combo17 rule as the F2 path. This includes
        ' Insert, the navigation keys and ordinary typing.
        If Not (e.KeyCode = System.Windows.Forms.Keys.F2) Then

            If Combo17.Visible = True Then
                nowBlocK.Append("11-1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)

                Call SK_PrevMultiStrSnoDAO_SALE(Me, e.KeyCode, Me.Text5, Me.Combo17.Text, "Invno", "", "sale", pms.Db, Me.Text6.Text, "Invdate", 1, 0, 0, Me.Text78.Text, Val(Me.Text20.Text))
                nowBlocK.Append("11-1-1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call SK_SavemultiStrSnoDAO(Me.Text5, "invno", "sale", pms.Db, Me.Handle.ToInt32)
                nowBlocK.Append("11-1-2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
            Else
                nowBlocK.Append("11-2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call SK_PrevMultiStrSnoDAO_SALE(Me, e.KeyCode, Me.Text5, "", "Invno", "", "sale", pms.Db, Me.Text6.Text, "Invdate", 0, 0, 0, Me.Text78.Text, Val(Me.Text20.Text))
                nowBlocK.Append("11-3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
                Call SK_SavemultiStrSnoDAO(Me.Text5, "invno", "sale", pms.Db, Me.Handle.ToInt32)
                nowBlocK.Append("11-4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
            End If
        End If
        nowBlocK.Append("12: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        ' Command18 follows Command2's enabled state, then asLockSale_Reg may adjust the form.
        ' Last, a Frame6 tag whose value is 1 disables the seven listed buttons, whatever the
        ' earlier steps set.
        If Command2.Enabled = True Then
            Command18.Enabled = True
        Else
            Command18.Enabled = False
        End If
        Call asLockSale_Reg(Me)
        If Val(Frame6.Tag) = 1 Then
            Command1.Enabled = False
            Command2.Enabled = False
            Command4.Enabled = False
            Command7.Enabled = False
            Command10.Enabled = False
            Command17.Enabled = False
            Command18.Enabled = False
        End If
        ' Both busy flags are cleared only here, after all database work. A key release that
        ' arrived during DoEvents has therefore already exited rather than waited its turn.
        If Text5.AccessibleDescription = "1" Then
            Text5.AccessibleDescription = ""
            Text78.AccessibleDescription = ""
            Application.DoEvents()
        End If
        nowBlocK.Append("13: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        nowBlocK.Append("----------------------------------------" & vbNewLine)
        'Define the log folder path (using Application.StartupPath)
        Dim logFolder As String = Application.StartupPath & "\OPERATION"

        'Create the folder if it doesn't exist
        If Not Directory.Exists(logFolder) Then
            Directory.CreateDirectory(logFolder)
        End If
        logFolder = Application.StartupPath & "\OPERATION\PMSLOG"

        'Create the folder if it doesn't exist
        If Not Directory.Exists(logFolder) Then
            Directory.CreateDirectory(logFolder)
        End If

        'Build the full log file path
        Dim logFile As String = Application.StartupPath & "\OPERATION\PMSLOG\sale_Text5_KeyUp.txt"
        ' When no log file exists, an empty one is created: the StreamWriter opens with append
        ' False, and End Using closes it without writing anything.
        If Not File.Exists(logFile) Then
            Using sw As New StreamWriter(logFile, False)
            End Using


        End If

        Dim fi As New FileInfo(logFile)
        ' Only the date parts are compared. Once the file's creation date is an earlier day than
        ' today, it is deleted, and the next key release recreates it empty, so the file never
        ' outlives the day it was created.
        If fi.CreationTime.Date < Date.Now.Date Then
            If File.Exists(logFile) Then
                File.Delete(logFile)
            End If
        End If
        fi = Nothing
    End Sub

#End Region

End Class
