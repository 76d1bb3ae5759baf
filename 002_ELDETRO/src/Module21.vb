' Converts challans into purchase records and also computes a quantity balance from order, sale
' and transfer tables. The parameterless ConvMulPurchaseSinInv walks the user through a series of
' dialogs: pick parties, then a date window, then a purchase date, then the challans themselves.
' The chosen challan numbers are written into temp, and each challan's challandetail rows are
' copied into Mytable1 under a purchase number. It then marks the source rows, writes a header
' into Mytable, and flags the challan rows as converted, producing either one purchase per challan
' or one purchase for all of them. The overload taking form11 does the same for the single party
' named in form11.Combo1, numbering from the highest existing purchase sno. Both rely on the
' shared pms tables and indexes, which they set on entry and partly restore on exit.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports DateFormatDll.Module1
Imports Microsoft.Office.Interop.Access.Dao

''' <summary>
''' Holds no state of its own; every member works through the shared pms tables, the SK_FrmCusparty
''' and Extra1 forms, and the connections it is handed.
''' </summary>
Module Module21
    ''' <summary>
    ''' Blanks every cell of Extra1.MSHFlexGrid1 row by row, then resets its size and structure.
    ''' Because On Error Resume Next is active, a cell write that fails is skipped and the loop
    ''' carries on.
    ''' </summary>
    Public Sub Extra1Clear()
        On Error Resume Next
        Dim i, j As Integer
        ' The outer loop walks rows (j) and the inner loop walks columns (i), matching the (row,
        ' column) order that set_TextMatrix expects.
        For j = 0 To Extra1.MSHFlexGrid1.Rows - 1
            For i = 0 To Extra1.MSHFlexGrid1.Cols - 1
                Extra1.MSHFlexGrid1.set_TextMatrix(j, i, "")
            Next
        Next
        ' The row count is cut back to two only after every cell has been blanked, so no leftover
        ' text survives in the rows that are kept.
        Extra1.MSHFlexGrid1.Rows = 2
        Extra1.MSHFlexGrid1.ClearStructure()
    End Sub
    ''' <summary>
    ''' Runs the full multi-challan conversion. There are two selection passes through
    ''' Sk_LoadCusparty (parties, then challans), with the Dialog date window and the custom
    ''' purchase-date form in between. Check1 on the challan form then picks the mode: one purchase
    ''' per challan, or a single purchase for all of them. On Error Resume Next is active for the
    ''' whole method, so any failing field copy, query or update is skipped silently and processing
    ''' goes on with the next statement.
    ''' </summary>
    Public Sub ConvMulPurchaseSinInv()
        On Error Resume Next
        Dim cnt As Double
        Dim i, j, rcnt, tcnt, rowCnt, colCnt As Integer
        Dim smv As Object
        Dim smax As String
        Dim mtax, mdis, mfre As Double
        Dim rstm As Recordset
        Dim c, np As Double
        Dim rstuni As Recordset
        Dim gna As String
        Dim tstr, str, msno, txtdate As String
        Dim frmdialog As New Dialog
        Dim rsto3 As Recordset
        Dim lstUserLog As New List(Of PmsUtl.UserLogModel)
        Dim frm As New custom
        Dim pri As New SK_FrmCusparty
        Dim len1 As Integer
        Dim usrname As String
        tcnt = 0
        ' These indexes must be set before the Seek calls below. Mytable303 is sought by challan
        ' number under "Purchase1", and Mytable is sought by the new purchase number under
        ' "purchase1" for the duplicate test. Mytable3 is switched to "party2" inside the loop and
        ' set back to "party1" at the end.
        pms.Mytable303.Index = "Purchase1"
        pms.Mytable3.Index = "party1"
        pms.Mytable.Index = "purchase1"

        Dim tmpTmpquery, TmpI1, Tmpi3, Tmpi4 As Object
        tmpTmpquery = ""
        TmpI1 = ""
        Tmpi3 = ""
        Tmpi4 = ""

        ' Lists each party that still has at least one challan with Convert=0, limited to
        ' accounttype 2 and status 'Continue' and sorted by name. Its two columns, pcode and
        ' pname, line up with the two entries in each of the comma lists below.
        tmpTmpquery = "Select distinct party.pcode,party.pname  from party inner join challan On party.pcode=challan.pcode where accounttype = 2 And status =" & "'Continue'" & " and challan.Convert=0 order by party.pname"
        ' TmpI1, Tmpi3 and Tmpi4 are comma lists with one entry per query column. Tmpi4 supplies
        ' the grid captions "P Code" and "Party Name".
        TmpI1 = "1,1"
        Tmpi3 = "1500,5000"
        Tmpi4 = "P Code,Party Name"

        ' Fills SK_FrmCusparty.MSHFlexGrid1 from the query and shows it. After the call, the code
        ' reads column 1 of each data row as the tick flag (value 1) and column 2 as the key
        ' value.
        Call Sk_LoadCusparty(tmpTmpquery, 0, Tmpi4, Tmpi3, TmpI1,
                                  1, pms.G_Con, 1, "", "", Nothing, 0, Nothing,
                                  Nothing, Nothing, 0, Nothing,
                                  Nothing, 0, Nothing, Nothing, Nothing,
                                  0, Nothing, Nothing, 0, Nothing, Nothing,
                                  Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                                  False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing,
                                  "Select The Range", "")

        ' A grid holding only its first row has no data rows, so there was no party to choose and
        ' the method ends here.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        ' An unchecked cbCheckReject is treated as the user backing out. The form is released
        ' before leaving.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Dispose()
            SK_FrmCusparty.Close()
            Exit Sub
        End If


        Dim cnt1 As Integer
        cnt1 = 0
        tstr = ""

        ' Builds tstr as a comma list of the ticked pcodes for an SQL IN clause; for example,
        ' ticking parties 12 and 40 gives "12,40". cnt1 becomes 1 as soon as any row is ticked. If
        ' nothing is ticked, cnt1 stays 0 and the challan query at 125 applies no party filter.
        For intCntr As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intCntr, 1) = 1 Then
                cnt1 = 1
                If tstr = "" Then
                    tstr = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intCntr, 2)
                Else
                    tstr = tstr & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intCntr, 2)
                End If
            End If
        Next

        ' Both bounds are seeded one day outside the year held in Mytable1000 before the Dialog
        ' opens. If the dialog leaves either bound outside yearfrom..yearto, the test after it
        ' catches this and the method stops. That covers a dialog closed without picking a range
        ' as well as a range that reaches past the year.
        pms.cdt1 = CDate(pms.Mytable1000.Fields("yearfrom").Value).AddDays(-1)
        pms.cdt2 = CDate(pms.Mytable1000.Fields("yearto").Value).AddDays(1)
        frmdialog.ShowDialog()
        If pms.cdt1 < CDate(pms.Mytable1000.Fields("yearfrom").Value) Or pms.cdt2 > CDate(pms.Mytable1000.Fields("yearto").Value) Then
            frmdialog.Dispose()
            frmdialog.Close()
            Exit Sub
        End If

        ' The mask is emptied before the text is cleared, so the reset does not have to fit the
        ' old mask. The date mask is then applied and today's date is filled in as the default
        ' purchase date.
        frm.Text1.Text = ""

        frm.MaskEdBox1.Mask = ""
        frm.MaskEdBox1.Text = ""
        frm.MaskEdBox1.Mask = "##/##/####"
        frm.MaskEdBox1.Text = Today
        frm.Label5.Text = "PURCHASE"
' Target of the GoTo in the duplicate-number check. The purchase-date form is shown again and
' execution carries on from here, with every local keeping the value it already had.
modinv:
        frm.ShowDialog()

        ' A blank masked date is taken as a cancel from the purchase-date form.
        If IsMaskDateBlank(frm.MaskEdBox1) Then
            frm.Dispose()
            frm.Close()
            Exit Sub
        End If

        ' cb1 is never shown. It is only a carrier: JK_NewMultiSeriesNo_All is handed this
        ' TextBox, and the next purchase number is read back from cb1.Text after each call.
        Dim cb1 As New System.Windows.Forms.TextBox
        usrname = ""
        ' The purchase date is normalised to dd/MM/yyyy text once. Every header row later gets it
        ' back through CDate(txtdate).
        txtdate = Format(CDate(frm.MaskEdBox1.Text), "dd/MM/yyyy")
        If cnt1 > 0 Then

            ' Each Access date literal is cut from the text of pms.cdt1/cdt2 by position.
            ' Characters 4-5, 1-2 and 7-10 are read, so a value that prints as DD/MM/YYYY becomes
            ' #MM-DD-YYYY#, the month-first order Access expects. This relies on the dates
            ' printing in that day-first layout. The query keeps only unconverted challans of the
            ' ticked parties, sorted by numeric sno.
            tmpTmpquery = "select challan.SNo,challan.SDATE from challan where (pcode in(" & LTrim(RTrim(tstr)) & ") and (sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) and convert =false) order by val(sno)"

        Else

            ' Same query without the pcode filter, used when no party was ticked, so every
            ' unconverted challan in the window is offered.
            tmpTmpquery = "select challan.SNo,challan.SDATE from challan where ((sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#)  and convert =false) order by val(sno)"

        End If

        rstm = pms.Db.OpenRecordset(tmpTmpquery, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        pri.Dispose()
        pri.Close()


        TmpI1 = "1,1"
        Tmpi3 = "2000,2000"
        Tmpi4 = "S NO,Date"

        ' The grid and cbCheckReject are reset before the second pass. Otherwise a tick left over
        ' from the party pass would count as acceptance of the challan pass at 155.
        SK_FrmCusparty.MSHFlexGrid1.ClearStructure()
        SK_FrmCusparty.MSHFlexGrid1.Rows = 0
        SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked
        Dim OptionValue As Boolean = False

        ' Second selection: the challan numbers (S NO) and dates from the query just built. Check1
        ' on this same form is read afterwards to choose the conversion mode.
        Call Sk_LoadCusparty(tmpTmpquery, 0, Tmpi4, Tmpi3, TmpI1,
                                  1, pms.G_Con, 1, "", "&Multi Challan To Multi Purchase", Nothing, 0, Nothing,
                                  Nothing, Nothing, 0, Nothing,
                                  Nothing, 0, Nothing, Nothing, Nothing,
                                  0, Nothing, Nothing, 0, Nothing, Nothing,
                                  Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                                  False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing,
                                  "Select The Range", "")
        ' temp is emptied before this run's picks are added, so the loop driven from 189 sees only
        ' the challans ticked now. The delete happens before the cancel test, so cancelling still
        ' leaves temp empty.
        str = "delete * from temp"
        pms.Db.Execute(str)

        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Dispose()
            SK_FrmCusparty.Close()
            Exit Sub
        End If

        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        ' OptionValue True gives every challan its own purchase number and header. False puts all
        ' ticked challans under one number with one header written after the loop.
        If SK_FrmCusparty.Check1.Checked = True Then
            OptionValue = True
        End If

        ' For each ticked row, the challan number goes into temp.dlong as a number and is also
        ' appended to usrname with a trailing space. Ticking 7 and 9, for example, gives two temp
        ' rows and usrname "7 9 ". That text later feeds the single-mode header's challanno, the
        ' marking loop and the final message.
        For z As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 1) = 1 Then
                gna = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 2)
                pms.Mytable334.AddNew()
                str = "insert into [temp](dlong)values(" & Val(LTrim(RTrim(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 2)))) & ")"
                pms.Db.Execute(str)
                usrname = usrname & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 2) & " "
            End If
        Next

        ' An empty usrname means no challan row was ticked, so nothing is converted and the form
        ' is released.
        If LTrim(RTrim(usrname)) = "" Then
            MsgBox(CStr("No Challan Found." & vbCrLf & " Conversion Has Not Been Completed !!!!"))
            SK_FrmCusparty.Dispose()
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        SK_FrmCusparty.Dispose()
        SK_FrmCusparty.Close()

        rcnt = 0
        smv = "select dlong from temp"
        ' rsto3 reads back the temp rows and drives the main loop, one pass per chosen challan.
        rsto3 = pms.Db.OpenRecordset(smv, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        Dim newInvNo As String = String.Empty
        ' Runs on pmsessgballChallan before any of the JK_ numbering, accept and reject calls made
        ' on it below. It passes the connection strings, the operator and the login date and time.
        pmsessgballChallan.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)

        Dim subslNo As String = String.Empty
        Dim srno As String = String.Empty

        ' er is the running line position written to ProductPos. It starts at 1 and rises by one
        ' for every detail row copied.
        Dim er As Integer = 1
        lstUserLog = New List(Of PmsUtl.UserLogModel)

        ' With no temp rows, the loop is skipped, i stays 0, no header is written, and rcnt stays
        ' 0, so the reject path at 821 runs.
        If rsto3.RecordCount > 0 Then

            ' tax details
            Dim ItaxDet As New pmsFrmTaxDetails


            ' ItaxDet gathers per-line tax data through pmsSetTaxDetails. At the end of each pass
            ' it is saved with "ACCEPT" and replaced by a fresh instance, so each challan starts
            ' with empty tax details.
            rsto3.MoveFirst()

            While rsto3.EOF = False

                Dim chNo As Integer = 0
                chNo = rsto3.Fields("dlong").Value
                ' In multi mode a new number is fetched for every challan. In single mode it is
                ' fetched only while newInvNo is still empty. After that cb1.Text is left alone,
                ' so smax keeps the same value for every challan. Each call asks for the next
                ' "purchase" number keyed on the sno and sdate fields, using today's date and the
                ' same literal series argument that JK_AcceptAll and JK_RejectAll receive.
                If OptionValue = True Then
                    cb1.Text = ""
                    pmsessgballChallan.JK_NewMultiSeriesNo_All(cb1, "", Format(Now.Date, "dd/MM/yyyy"), "", "purchase", "sno", "sdate", False, 0, CInt("45654"), 1)
                Else
                    If newInvNo = "" Then
                        cb1.Text = ""
                        pmsessgballChallan.JK_NewMultiSeriesNo_All(cb1, "", Format(Now.Date, "dd/MM/yyyy"), "", "purchase", "sno", "sdate", False, 0, CInt("45654"), 1)
                        newInvNo = cb1.Text
                    End If
                End If

                smax = cb1.Text.Trim
                ' Only multi mode checks for a clash. Mytable is sought on smax under index
                ' purchase1; a match shows a message and jumps back to the date prompt at modinv.
                If OptionValue = True Then
                    ' checking for duplicate invoice
                    pms.Mytable.Seek("=", smax)
                    If pms.Mytable.NoMatch = False Then
                        MsgBox("Duplicate Invoice Can Not Be Created !!!")
                        GoTo modinv
                    End If

                End If


                pms.Mytable3.Index = "party2"
                np = 0

                ' chNo is placed directly into the IN list, so this recordset holds exactly the
                ' detail rows of the one challan being processed, matched on the numeric value of
                ' sno.
                smv = "select challandetail.* from challandetail where val(sno) in (" & chNo & ")"

                rstuni = pms.Db.OpenRecordset(smv, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                If rstuni.RecordCount > 0 Then

                    rstuni.MoveFirst()
                    While rstuni.EOF = False
                        ' msno holds the challan number of the current detail row. After the loop
                        ' it keeps the last row's value, which becomes the header's challanno and
                        ' the key for the Mytable303 seek.
                        msno = rstuni.Fields("sno").Value
                        pms.Mytable1.AddNew()
                        ' Every copied line carries the purchase number smax, which ties it to the
                        ' header written for that number.
                        pms.Mytable1.Fields("sno").Value = smax

                        ' Each field is copied when present and set to DBNull otherwise. Assigning
                        ' Null explicitly overrides any default value DAO would have put into the
                        ' new record's field.
                        If Not IsDBNull(rstuni.Fields("pno1").Value) Then
                            pms.Mytable1.Fields("pno1").Value = rstuni.Fields("pno1").Value
                        Else
                            pms.Mytable1.Fields("pno1").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("pno2").Value) Then
                            pms.Mytable1.Fields("pno2").Value = rstuni.Fields("pno2").Value
                        Else
                            pms.Mytable1.Fields("pno2").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("qtybilled").Value) Then
                            pms.Mytable1.Fields("qtybilled").Value = rstuni.Fields("qtybilled").Value
                        Else
                            pms.Mytable1.Fields("qtybilled").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("total").Value) Then
                            pms.Mytable1.Fields("total").Value = rstuni.Fields("total").Value
                        Else
                            pms.Mytable1.Fields("total").Value = System.DBNull.Value
                        End If

                        ' cnt, mtax and mdis are the running sums of total, tax and
                        ' discountamount. They feed the header's total, prodtax, proddis,
                        ' cashdiscounton, gross and invamt.
                        cnt = cnt + rstuni.Fields("total").Value
                        If Not IsDBNull(rstuni.Fields("qtyfree").Value) Then
                            pms.Mytable1.Fields("qtyfree").Value = rstuni.Fields("qtyfree").Value
                        Else
                            pms.Mytable1.Fields("qtyfree").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("tax").Value) Then
                            pms.Mytable1.Fields("tax").Value = rstuni.Fields("tax").Value
                        Else
                            pms.Mytable1.Fields("tax").Value = System.DBNull.Value
                        End If

                        mtax = mtax + rstuni.Fields("tax").Value

                        If Not IsDBNull(rstuni.Fields("discountamount").Value) Then
                            pms.Mytable1.Fields("discountamount").Value = rstuni.Fields("discountamount").Value
                        Else
                            pms.Mytable1.Fields("discountamount").Value = System.DBNull.Value
                        End If

                        mdis = mdis + rstuni.Fields("discountamount").Value

                        If Not IsDBNull(rstuni.Fields("discountper").Value) Then
                            pms.Mytable1.Fields("discountper").Value = rstuni.Fields("discountper").Value
                        Else
                            pms.Mytable1.Fields("discountper").Value = System.DBNull.Value
                        End If


                        If Not IsDBNull(rstuni.Fields("discount1").Value) Then
                            pms.Mytable1.Fields("discount1").Value = rstuni.Fields("discount1").Value
                        Else
                            pms.Mytable1.Fields("discount1").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount2").Value) Then
                            pms.Mytable1.Fields("discount2").Value = rstuni.Fields("discount2").Value
                        Else
                            pms.Mytable1.Fields("discount2").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount3").Value) Then
                            pms.Mytable1.Fields("discount3").Value = rstuni.Fields("discount3").Value
                        Else
                            pms.Mytable1.Fields("discount3").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount4").Value) Then
                            pms.Mytable1.Fields("discount4").Value = rstuni.Fields("discount4").Value
                        Else
                            pms.Mytable1.Fields("discount4").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount1Amt").Value) Then
                            pms.Mytable1.Fields("discount1Amt").Value = rstuni.Fields("discount1Amt").Value
                        Else
                            pms.Mytable1.Fields("discount1Amt").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount2Amt").Value) Then
                            pms.Mytable1.Fields("discount2Amt").Value = rstuni.Fields("discount2Amt").Value
                        Else
                            pms.Mytable1.Fields("discount2Amt").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount3Amt").Value) Then
                            pms.Mytable1.Fields("discount3Amt").Value = rstuni.Fields("discount3Amt").Value
                        Else
                            pms.Mytable1.Fields("discount3Amt").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("discount4Amt").Value) Then
                            pms.Mytable1.Fields("discount4Amt").Value = rstuni.Fields("discount4Amt").Value
                        Else
                            pms.Mytable1.Fields("discount4Amt").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("Dis1Conv").Value) Then
                            pms.Mytable1.Fields("Dis1Conv").Value = rstuni.Fields("Dis1Conv").Value
                        Else
                            pms.Mytable1.Fields("Dis1Conv").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("Dis2Conv").Value) Then
                            pms.Mytable1.Fields("Dis2Conv").Value = rstuni.Fields("Dis2Conv").Value
                        Else
                            pms.Mytable1.Fields("Dis2Conv").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("Dis3Conv").Value) Then
                            pms.Mytable1.Fields("Dis3Conv").Value = rstuni.Fields("Dis3Conv").Value
                        Else
                            pms.Mytable1.Fields("Dis3Conv").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("Dis4Conv").Value) Then
                            pms.Mytable1.Fields("Dis4Conv").Value = rstuni.Fields("Dis4Conv").Value
                        Else
                            pms.Mytable1.Fields("Dis4Conv").Value = System.DBNull.Value
                        End If

                        If Not IsDBNull(rstuni.Fields("purchaserate").Value) Then
                            pms.Mytable1.Fields("purchaserate").Value = rstuni.Fields("purchaserate").Value
                        Else
                            pms.Mytable1.Fields("purchaserate").Value = System.DBNull.Value
                        End If

                        If Not IsDBNull(rstuni.Fields("salerate").Value) Then
                            pms.Mytable1.Fields("salerate").Value = rstuni.Fields("salerate").Value
                        Else
                            pms.Mytable1.Fields("salerate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("traderate").Value) Then
                            pms.Mytable1.Fields("traderate").Value = rstuni.Fields("traderate").Value
                        Else
                            pms.Mytable1.Fields("traderate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("instrate").Value) Then
                            pms.Mytable1.Fields("instrate").Value = rstuni.Fields("instrate").Value
                        Else
                            pms.Mytable1.Fields("instrate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("scheme").Value) Then
                            pms.Mytable1.Fields("scheme").Value = rstuni.Fields("scheme").Value
                        Else
                            pms.Mytable1.Fields("scheme").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("actualrate").Value) Then
                            pms.Mytable1.Fields("actualrate").Value = rstuni.Fields("actualrate").Value
                        Else
                            pms.Mytable1.Fields("actualrate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("batchno").Value) Then
                            pms.Mytable1.Fields("batchno").Value = rstuni.Fields("batchno").Value
                        Else
                            pms.Mytable1.Fields("batchno").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("mfgdate").Value) Then
                            pms.Mytable1.Fields("mfgdate").Value = rstuni.Fields("mfgdate").Value
                        Else
                            pms.Mytable1.Fields("mfgdate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("expdate").Value) Then
                            pms.Mytable1.Fields("expdate").Value = rstuni.Fields("expdate").Value
                        Else
                            pms.Mytable1.Fields("expdate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("mrp").Value) Then
                            pms.Mytable1.Fields("mrp").Value = rstuni.Fields("mrp").Value
                        Else
                            pms.Mytable1.Fields("mrp").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("qtyrepl").Value) Then
                            pms.Mytable1.Fields("qtyrepl").Value = rstuni.Fields("qtyrepl").Value
                        Else
                            pms.Mytable1.Fields("qtyrepl").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("taxper").Value) Then
                            pms.Mytable1.Fields("taxper").Value = rstuni.Fields("taxper").Value
                        Else
                            pms.Mytable1.Fields("taxper").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("packing").Value) Then
                            pms.Mytable1.Fields("packing").Value = rstuni.Fields("packing").Value
                        Else
                            pms.Mytable1.Fields("packing").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("quantityactual").Value) Then
                            pms.Mytable1.Fields("quantityactual").Value = rstuni.Fields("quantityactual").Value
                        Else
                            pms.Mytable1.Fields("quantityactual").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("leakage").Value) Then
                            pms.Mytable1.Fields("leakage").Value = rstuni.Fields("leakage").Value
                        Else
                            pms.Mytable1.Fields("leakage").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("short").Value) Then
                            pms.Mytable1.Fields("short").Value = rstuni.Fields("short").Value
                        Else
                            pms.Mytable1.Fields("short").Value = System.DBNull.Value
                        End If

                        If Not IsDBNull(rstuni.Fields("netamount").Value) Then
                            ' netamount alone goes through Val, so the purchase line stores it as
                            ' a Double parsed from whatever the challan row holds.
                            pms.Mytable1.Fields("netamount").Value = Val(rstuni.Fields("netamount").Value)
                        Else
                            pms.Mytable1.Fields("netamount").Value = System.DBNull.Value
                        End If

                        If Not IsDBNull(rstuni.Fields("netrate").Value) Then
                            pms.Mytable1.Fields("netrate").Value = rstuni.Fields("netrate").Value
                        Else
                            pms.Mytable1.Fields("netrate").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("excise").Value) Then
                            pms.Mytable1.Fields("excise").Value = rstuni.Fields("excise").Value
                        Else
                            pms.Mytable1.Fields("excise").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("CstSuffered").Value) Then
                            pms.Mytable1.Fields("CstSuffered").Value = rstuni.Fields("CstSuffered").Value
                        Else
                            pms.Mytable1.Fields("CstSuffered").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("ExciseCstAmt").Value) Then
                            pms.Mytable1.Fields("ExciseCstAmt").Value = rstuni.Fields("ExciseCstAmt").Value
                        Else
                            pms.Mytable1.Fields("ExciseCstAmt").Value = System.DBNull.Value
                        End If

                        If Not IsDBNull(rstuni.Fields("PRateWExcise").Value) Then
                            pms.Mytable1.Fields("PRateWExcise").Value = rstuni.Fields("PRateWExcise").Value
                        Else
                            pms.Mytable1.Fields("PRateWExcise").Value = System.DBNull.Value
                        End If
                        If Not IsDBNull(rstuni.Fields("FExcise").Value) Then
                            pms.Mytable1.Fields("FExcise").Value = rstuni.Fields("FExcise").Value
                        Else
                            pms.Mytable1.Fields("FExcise").Value = System.DBNull.Value
                        End If

                        If Not IsDBNull(rstuni.Fields("SchDis").Value) Then
                            pms.Mytable1.Fields("SchDis").Value = rstuni.Fields("SchDis").Value
                        Else
                            pms.Mytable1.Fields("SchDis").Value = System.DBNull.Value
                        End If

                        ' ProductPos records the line's order within the purchase, taken from er
                        ' before er is advanced.
                        pms.Mytable1.Fields("ProductPos").Value = er
                        er = er + 1
                        ' One log entry per copied line, built from pno1, batchno and discountper
                        ' with the flag "N". The list is written out once, by the
                        ' WriteUserlog_Thread call near the end.
                        lstUserLog.Add(New PmsUtl.UserLogModel(CLng(rstuni.Fields("pno1").Value),
                                                                       CStr(rstuni.Fields("batchno").Value),
                                                                       0, CDbl(rstuni.Fields("discountper").Value),
                                                                       "N", CInt(er)))

                        ' tax details
                        Dim Psot As String = String.Empty
                        ' Psot starts empty and is passed to TaxCal_NET along with this line's
                        ' purchase rate, MRP, billed and free quantities, discount and tax
                        ' percentages and actual rate. It is then handed to pmsSetTaxDetails,
                        ' together with purchase smax under type "PUR" and the line's product,
                        ' batch and position, so each line's tax data lands in ItaxDet.
                        Call TaxCal_NET(rstuni.Fields("purchaserate").Value, rstuni.Fields("mrp").Value,
                                                           rstuni.Fields("qtybilled").Value,
                                                           rstuni.Fields("qtyfree").Value, rstuni.Fields("discountper").Value,
                                                           rstuni.Fields("taxper").Value, 0, 0, 0, 0,
                                                           rstuni.Fields("actualrate").Value,
                                                           0, 0, Psot, True)

                        Call pmsSetTaxDetails(ItaxDet, "PUR", smax, "", "", rstuni.Fields("pno1").Value,
                                              rstuni.Fields("batchno").Value, Val(er), Psot)

                        If Not IsDBNull(rstuni.Fields("GodownName").Value) Then
                            pms.Mytable1.Fields("GodownName").Value = rstuni.Fields("GodownName").Value
                        Else
                            pms.Mytable1.Fields("GodownName").Value = System.DBNull.Value
                        End If


                        ' PackNo keeps the source challan number on every purchase line, so each
                        ' line can be traced back to its challan even when several challans share
                        ' one purchase.
                        pms.Mytable1.Fields("PackNo").Value = msno
                        ' np sums ExciseCstAmt over the lines and becomes the header's Exciseamt.
                        np = np + rstuni.Fields("ExciseCstAmt").Value

                        'updating challancnv table
                        rstuni.Edit()
                        ' Marks the source detail row as converted: convqty is billed + free +
                        ' replacement (10, 2 and 0 give 12), and conv_Inv records the purchase
                        ' number. These edits are committed on the challandetail recordset, not on
                        ' Mytable1.
                        rstuni.Fields("convqty").Value = rstuni.Fields("qtybilled").Value + rstuni.Fields("qtyfree").Value + rstuni.Fields("qtyrepl").Value
                        rstuni.Fields("conv_Inv").Value = smax
                        rstuni.Update(1, False)

                        ' i counts the lines copied. A header is written only when it is above
                        ' zero, and it is stored as noitem.
                        i = i + 1
                        pms.Mytable1.Update(1, False)
                        rstuni.MoveNext()

                    End While

                    rowCnt = 0
                    j = 0
                    len1 = 0
                    colCnt = 0


                    ' In multi mode the header for the current challan is written right after that
                    ' challan's lines.
                    If OptionValue = True Then
                        If i > 0 Then
                            pms.Mytable.AddNew()
                            pms.Mytable.Fields("sno").Value = smax
                            pms.Mytable.Fields("sdate").Value = CDate(txtdate)

                            pms.Mytable.Fields("challanno").Value = msno

                            ' srno gathers one line per conversion, such as "Challan: 7 -->
                            ' Purchase: 101", for the closing message.
                            If srno = "" Then
                                srno = "Challan: " & msno & " --> Purchase: " & smax
                            Else
                                srno = srno & vbCrLf & "Challan: " & msno & " --> Purchase: " & smax
                            End If

                            ' Mytable303 is sought on the challan number under its Purchase1
                            ' index. When it matches, the invoice, transport, permit, order, LR,
                            ' due-date, remarks and challan-date fields are copied onto the
                            ' header. lrno and remarks are copied without a null test.
                            pms.Mytable303.Seek("=", msno)

                            If pms.Mytable303.NoMatch = False Then


                                If Not IsDBNull(pms.Mytable303.Fields("invno").Value) Then
                                    pms.Mytable.Fields("invno").Value = pms.Mytable303.Fields("invno").Value
                                Else
                                    pms.Mytable.Fields("invno").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("invdate").Value) Then
                                    pms.Mytable.Fields("invdate").Value = pms.Mytable303.Fields("invdate").Value
                                Else
                                    pms.Mytable.Fields("invdate").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("transport").Value) Then
                                    pms.Mytable.Fields("transport").Value = pms.Mytable303.Fields("transport").Value
                                Else
                                    pms.Mytable.Fields("transport").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("rdpermitno").Value) Then
                                    pms.Mytable.Fields("rdpermitno").Value = pms.Mytable303.Fields("rdpermitno").Value
                                Else
                                    pms.Mytable.Fields("rdpermitno").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("noofcases").Value) Then
                                    pms.Mytable.Fields("noofcases").Value = pms.Mytable303.Fields("noofcases").Value
                                Else
                                    pms.Mytable.Fields("noofcases").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("orderno").Value) Then
                                    pms.Mytable.Fields("orderno").Value = pms.Mytable303.Fields("orderno").Value
                                Else
                                    pms.Mytable.Fields("orderno").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("orderdate").Value) Then
                                    pms.Mytable.Fields("orderdate").Value = pms.Mytable303.Fields("orderdate").Value
                                Else
                                    pms.Mytable.Fields("orderdate").Value = System.DBNull.Value
                                End If
                                pms.Mytable.Fields("lrno").Value = pms.Mytable303.Fields("lrno").Value


                                If Not IsDBNull(pms.Mytable303.Fields("lrdate").Value) Then
                                    pms.Mytable.Fields("lrdate").Value = pms.Mytable303.Fields("lrdate").Value
                                Else
                                    pms.Mytable.Fields("lrdate").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("duedate").Value) Then
                                    pms.Mytable.Fields("duedate").Value = pms.Mytable303.Fields("duedate").Value
                                Else
                                    pms.Mytable.Fields("duedate").Value = System.DBNull.Value
                                End If
                                pms.Mytable.Fields("remarks").Value = pms.Mytable303.Fields("remarks").Value

                                If Not IsDBNull(pms.Mytable303.Fields("challandate").Value) Then
                                    pms.Mytable.Fields("challandate").Value = pms.Mytable303.Fields("challandate").Value
                                Else
                                    pms.Mytable.Fields("challandate").Value = System.DBNull.Value
                                End If

                                pms.Mytable.Fields("Exciseamt").Value = np
                            End If

                            ' pcode is set to tstr, the comma list of ticked pcodes. With one
                            ' ticked party that is just its code; with none it is an empty string.
                            pms.Mytable.Fields("pcode").Value = tstr
                            pms.Mytable.Fields("total").Value = cnt

                            c = 0
                            ' Cash discount applies only when Mytable303's cashdiscountper is
                            ' above zero. In that case cashdiscounton is set to total + tax −
                            ' discount, and c takes the stored cashdiscount amount as it is,
                            ' without recomputing it.
                            If pms.Mytable303.Fields("cashdiscountper").Value > 0 Then
                                pms.Mytable.Fields("cashdiscounton").Value = cnt + (mtax) - (mdis)
                                c = pms.Mytable303.Fields("cashdiscount").Value

                                If Not IsDBNull(pms.Mytable303.Fields("cashdiscount").Value) Then
                                    pms.Mytable.Fields("cashdiscount").Value = pms.Mytable303.Fields("cashdiscount").Value
                                Else
                                    pms.Mytable.Fields("cashdiscount").Value = System.DBNull.Value
                                End If

                                If Not IsDBNull(pms.Mytable303.Fields("cashdiscountper").Value) Then
                                    pms.Mytable.Fields("cashdiscountper").Value = pms.Mytable303.Fields("cashdiscountper").Value
                                Else
                                    pms.Mytable.Fields("cashdiscountper").Value = System.DBNull.Value
                                End If


                            End If
                            pms.Mytable.Fields("noitem").Value = i
                            pms.Mytable.Fields("total").Value = cnt
                            pms.Mytable.Fields("prodtax").Value = mtax
                            pms.Mytable.Fields("proddis").Value = mdis

                            pms.Mytable.Fields("frieght").Value = pms.Mytable303.Fields("frieght").Value

                            ' gross and invamt are both Math.Round(cnt + mtax − mdis + mfre − c).
                            ' For example, total 1000, tax 50, discount 20, mfre 0 and cash
                            ' discount 10 give 1020. Math.Round rounds halves to the even
                            ' neighbour, so 1020.5 becomes 1020 and 1021.5 becomes 1022.
                            pms.Mytable.Fields("gross").Value = Math.Round(cnt + (mtax) - (mdis) + mfre - c)
                            pms.Mytable.Fields("invamt").Value = Math.Round(cnt + (mtax) - (mdis) + mfre - c)
                            pms.Mytable.Update(1, False)

                            ' msno is reloaded from the temp row so the challan updates use the
                            ' chosen challan number. The detail rows' sno values above compared by
                            ' numeric value, while these updates compare sno as quoted text.
                            msno = rsto3.Fields("dlong").Value

                            ' Three updates run in turn: the first sets convert, the second sets
                            ' con_inv, and the third sets con_inv again along with Con_InvType
                            ' 'PUR'. Once convert is true, the challan no longer appears in the
                            ' queries at 51, 121 and 125.
                            str = "update challan set convert=true where sno='" & msno.ToString.Trim & "'"
                            pms.Db.Execute(str)
                            str = "update challan set con_inv='" & smax.Trim & "' where sno='" & msno.ToString.Trim & "'"
                            pms.Db.Execute(str)
                            str = "update challan set con_inv='" & smax.Trim & "', Con_InvType='PUR' where sno='" & msno.ToString.Trim & "'"
                            pms.Db.Execute(str)
                            ' rcnt counts challans whose header was written. If it is still 0
                            ' after the loop, the number is rejected at 821.
                            rcnt = rcnt + 1
                        End If
                    End If

                End If

                ' In multi mode the accumulators are cleared after each challan so the next header
                ' starts from zero. In single mode they keep growing across all challans to form
                ' the one header.
                If OptionValue = True Then
                    i = 0 'value related to item
                    cnt = 0
                    mdis = 0
                    mtax = 0
                    mfre = 0
                    np = 0
                End If

                ' Multi mode confirms each purchase number as soon as its header is saved. Single
                ' mode confirms once, at 814.
                If OptionValue = True Then Call pmsessgballChallan.JK_AcceptAll(smax, "purchase", "45654")

                rsto3.MoveNext()

                ' The tax details collected for this challan are saved with "ACCEPT" under smax,
                ' and then the form is swapped for a new one. In single mode the same smax
                ' receives one save per challan.
                pmsSaveModifyTaxDetails(ItaxDet, "ACCEPT", "PUR", smax, 0)
                ItaxDet.Close()
                ItaxDet = Nothing
                ItaxDet = New pmsFrmTaxDetails

            End While
        End If

        ' Single-mode header, written once after every challan's lines have been copied, and only
        ' if at least one line was copied.
        If OptionValue = False Then
            If i > 0 Then
                ' save header
                pms.Mytable.AddNew()
                pms.Mytable.Fields("sno").Value = smax
                pms.Mytable.Fields("sdate").Value = CDate(txtdate)

                ' challanno stores the whole space-separated list of converted challan numbers,
                ' such as "7 9 ".
                pms.Mytable.Fields("challanno").Value = usrname

                ' The Mytable303 seek uses msno from the last detail row copied, so the header
                ' fields come from the last challan processed.
                pms.Mytable303.Seek("=", msno)


                If pms.Mytable303.NoMatch = False Then

                    If Not IsDBNull(pms.Mytable303.Fields("invno").Value) Then
                        pms.Mytable.Fields("invno").Value = pms.Mytable303.Fields("invno").Value
                    Else
                        pms.Mytable.Fields("invno").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("invdate").Value) Then
                        pms.Mytable.Fields("invdate").Value = pms.Mytable303.Fields("invdate").Value
                    Else
                        pms.Mytable.Fields("invdate").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("transport").Value) Then
                        pms.Mytable.Fields("transport").Value = pms.Mytable303.Fields("transport").Value
                    Else
                        pms.Mytable.Fields("transport").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("rdpermitno").Value) Then
                        pms.Mytable.Fields("rdpermitno").Value = pms.Mytable303.Fields("rdpermitno").Value
                    Else
                        pms.Mytable.Fields("rdpermitno").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("noofcases").Value) Then
                        pms.Mytable.Fields("noofcases").Value = pms.Mytable303.Fields("noofcases").Value
                    Else
                        pms.Mytable.Fields("noofcases").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("orderno").Value) Then
                        pms.Mytable.Fields("orderno").Value = pms.Mytable303.Fields("orderno").Value
                    Else
                        pms.Mytable.Fields("orderno").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("orderdate").Value) Then
                        pms.Mytable.Fields("orderdate").Value = pms.Mytable303.Fields("orderdate").Value
                    Else
                        pms.Mytable.Fields("orderdate").Value = System.DBNull.Value
                    End If
                    pms.Mytable.Fields("lrno").Value = pms.Mytable303.Fields("lrno").Value


                    If Not IsDBNull(pms.Mytable303.Fields("lrdate").Value) Then
                        pms.Mytable.Fields("lrdate").Value = pms.Mytable303.Fields("lrdate").Value
                    Else
                        pms.Mytable.Fields("lrdate").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("duedate").Value) Then
                        pms.Mytable.Fields("duedate").Value = pms.Mytable303.Fields("duedate").Value
                    Else
                        pms.Mytable.Fields("duedate").Value = System.DBNull.Value
                    End If
                    pms.Mytable.Fields("remarks").Value = pms.Mytable303.Fields("remarks").Value

                    If Not IsDBNull(pms.Mytable303.Fields("challandate").Value) Then
                        pms.Mytable.Fields("challandate").Value = pms.Mytable303.Fields("challandate").Value
                    Else
                        pms.Mytable.Fields("challandate").Value = System.DBNull.Value
                    End If
                    pms.Mytable.Fields("Exciseamt").Value = np
                End If

                pms.Mytable.Fields("pcode").Value = tstr
                pms.Mytable.Fields("total").Value = cnt

                c = 0
                If pms.Mytable303.Fields("cashdiscountper").Value > 0 Then
                    pms.Mytable.Fields("cashdiscounton").Value = cnt + (mtax) - (mdis)
                    c = pms.Mytable303.Fields("cashdiscount").Value

                    If Not IsDBNull(pms.Mytable303.Fields("cashdiscount").Value) Then
                        pms.Mytable.Fields("cashdiscount").Value = pms.Mytable303.Fields("cashdiscount").Value
                    Else
                        pms.Mytable.Fields("cashdiscount").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("cashdiscountper").Value) Then
                        pms.Mytable.Fields("cashdiscountper").Value = pms.Mytable303.Fields("cashdiscountper").Value
                    Else
                        pms.Mytable.Fields("cashdiscountper").Value = System.DBNull.Value
                    End If
                End If

                pms.Mytable.Fields("noitem").Value = i
                pms.Mytable.Fields("total").Value = cnt
                pms.Mytable.Fields("prodtax").Value = mtax
                pms.Mytable.Fields("proddis").Value = mdis

                pms.Mytable.Fields("frieght").Value = pms.Mytable303.Fields("frieght").Value

                pms.Mytable.Fields("gross").Value = Math.Round(cnt + (mtax) - (mdis) + mfre - c)
                pms.Mytable.Fields("invamt").Value = Math.Round(cnt + (mtax) - (mdis) + mfre - c)
                pms.Mytable.Update(1, False)
                Dim array1() As String

                ' Splitting the trimmed list on single spaces gives one challan number per
                ' element: "7 9" becomes "7" and "9". Each one is marked converted and counted in
                ' rcnt.
                array1 = Split(usrname.Trim, " ")

                For cnt4 As Integer = 0 To array1.Length - 1
                    msno = array1(cnt4)
                    str = "update challan set convert=true where sno='" & msno.ToString.Trim & "'"
                    pms.Db.Execute(str)
                    str = "update challan set con_inv='" & smax.ToString & "' where sno='" & msno.ToString.Trim & "'"
                    pms.Db.Execute(str)
                    str = "update challan set con_inv='" & smax.ToString & "', Con_InvType='PUR' where sno='" & msno.ToString.Trim & "'"
                    pms.Db.Execute(str)

                    rcnt = rcnt + 1
                Next

                pmsessgballChallan.JK_AcceptAll(smax, "purchase", "45654")

            End If
        End If

        cb1.Dispose()
        cb1 = Nothing
        ' If no challan was converted, the number held in smax is passed to JK_RejectAll with the
        ' same literal series argument used to accept it.
        If rcnt = 0 Then
            Call pmsessgballChallan.JK_RejectAll(smax, "purchase", "45654", 1, Nothing)
            MsgBox("Conversion Has Not Been Completed !!!!")
        Else
            ' The success message depends on the mode: multi mode lists each challan-to-purchase
            ' pair from srno, and single mode shows the comma-joined challan list and the one
            ' purchase number.
            If OptionValue = True Then
                MsgBox("Multiple Challan to Multiple Purchase conversion completed successfully. Details is/are as follows:" & vbCrLf & srno)
            Else
                MsgBox("Multiple Challan To Single Purchase conversion completed successfully." & vbCrLf & "Chalan: " & usrname.Trim.Replace(" ", ",") & " converted successfully  to Purchase No:" & smax)
            End If
        End If

        ' Puts Mytable3 back on the "party1" index after the loop switched it to "party2".
        pms.Mytable3.Index = "party1"
        ' A single log entry covers the run. It is tagged with smax, which in multi mode is the
        ' last number issued, and carries the per-line list built in the loop along with the
        ' freight from Mytable303's current record.
        PmsUtl.WriteUserlog_Thread("CHALLAN TO PURCHASE CONVERSION", smax.ToString, "PURCHASE",
                                    0, mtax, mdis,
                                    pms.Mytable303.Fields("frieght").Value, "", lstUserLog, 1, 2101)


        ' Two collect-and-wait rounds let objects whose finalizers ran in the first round be
        ' reclaimed in the second, which helps release the COM and DAO objects used above.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()

        mfre = Nothing
        c = Nothing
        colCnt = Nothing
        len1 = Nothing
        j = Nothing
        rowCnt = Nothing
        i = Nothing
        mdis = Nothing
        mtax = Nothing
        cnt = Nothing
        msno = Nothing
        np = Nothing
        gna = Nothing
        str = Nothing
        rstm = Nothing
        tstr = Nothing
        txtdate = Nothing
        usrname = Nothing
        smax = Nothing
        tcnt = Nothing
        frmdialog = Nothing
        rstuni = Nothing
        cnt1 = Nothing
        cb1 = Nothing
        OptionValue = Nothing
        rcnt = Nothing
        rsto3 = Nothing
        subslNo = Nothing
        srno = Nothing

    End Sub
    ''' <summary>
    ''' Converts unconverted challans of one party into a single purchase. The party code is taken
    ''' from the text of form11.Combo1, and the purchase number is one more than the highest numeric
    ''' sno already in purchase. There is no party pass and no mode choice, and the challan numbers
    ''' go through Mytable334 rather than an insert statement.
    ''' </summary>
    Public Sub ConvMulPurchaseSinInv(ByRef form11 As Object)
        On Error Resume Next
        Dim i As Object
        Dim j, rcnt, colCnt, tcnt As Integer
        Dim smv As Object
        Dim cnt, mtax, mdis As Double
        Dim mfre As Object
        Dim rstm As Recordset
        Dim c, np As Object
        Dim carr As Object
        Dim rstuni As Recordset
        Dim gna As Object
        Dim tstr, msno, txtdate As Object
        Dim str As String
        Dim alt As Object
        Dim intctr As Object
        Dim TmpI1, Tmpi3, Tmpi4 As Object
        Dim frmdialog As New Dialog
        Dim frm As New custom
        Dim lstUserLog As New List(Of PmsUtl.UserLogModel)
        Dim pri As New SK_FrmCusparty
        Dim len1 As Integer
        Dim usrname, row As String

        tcnt = 0
        ' The same index settings as the other overload, needed for the Mytable duplicate seek and
        ' the Mytable303 header seek below.
        pms.Mytable303.Index = "Purchase1"
        pms.Mytable3.Index = "party1"
        pms.Mytable.Index = "purchase1"

        ' Bounds are seeded one day outside the year, so if the dialog leaves either one outside
        ' yearfrom..yearto the method exits at 906.
        pms.cdt1 = CDate(pms.Mytable1000.Fields("yearfrom").Value).AddDays(-1)
        pms.cdt2 = CDate(pms.Mytable1000.Fields("yearto").Value).AddDays(1)
        frmdialog.ShowDialog()
        If pms.cdt1 < CDate(pms.Mytable1000.Fields("yearfrom").Value) Or pms.cdt2 > CDate(pms.Mytable1000.Fields("yearto").Value) Then
            Exit Sub
        End If

        frm.Text1.Text = ""

        frm.MaskEdBox1.Mask = ""
        frm.MaskEdBox1.Text = ""
        frm.MaskEdBox1.Mask = "##/##/####"
        frm.MaskEdBox1.Text = Today
        frm.Label5.Text = "PURCHASE"
modinv:
        ' The GoTo in the duplicate test returns here. The date form is shown again and the
        ' purchase number is worked out afresh from the purchase table.
        frm.ShowDialog()

        If IsMaskDateBlank(frm.MaskEdBox1) Then
            Exit Sub
        End If

        ' Invoice number is the last number (Integer) of the purchase table plus one
        Dim rstPm As Recordset
        ' The new number is max(Val(sno)) + 1, so a highest sno of 57 gives 58. When purchase has
        ' no rows the maximum is Null, and numbering starts at "1".
        rstPm = pms.Db.OpenRecordset("select max(val(sno)) as aa1 from purchase", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(rstPm.Fields("aa1").Value) = False Then
            frm.Text1.Text = Val(rstPm.Fields("aa1").Value + 1)
            frm.Text1.Focus()
        Else
            frm.Text1.Text = "1"
            frm.Text1.Focus()
        End If

        ' row holds the number as text, such as "58". It is used for every line, the header and
        ' the challan updates.
        row = Val(frm.Text1.Text)
        carr = ""

        txtdate = Format(CDate(frm.MaskEdBox1.Text), "dd/MM/yyyy")


        usrname = form11.Combo1.Text

        If usrname = "" Then
            Exit Sub

        End If

        ' Looks for the first space in the combo text, and tstr becomes the numeric value of
        ' everything after it; "ABC 123" gives 123. If there is no space, the loop ends with
        ' intctr one past the length, Mid returns an empty string, and Val gives 0.
        For intctr = 1 To Len(usrname)
            If (Mid(usrname, intctr, 1)) = " " Then
                Exit For
            End If
        Next
        tstr = Val(Mid(usrname, intctr + 1, Len(usrname)))


        smv = ""
        TmpI1 = ""
        Tmpi3 = ""
        Tmpi4 = ""
        ' Lists only the unconverted challans of that one party inside the chosen window. The
        ' dates are cut by position into #MM-DD-YYYY# form, as in the other overload.
        smv = "select challan.SNo,challan.SDATE from challan where (pcode =" & LTrim(RTrim(tstr)) & " and (sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) and convert =false) order by val(sno)"
        rstm = pms.Db.OpenRecordset(smv, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        pri.Close()

        TmpI1 = "1,1"
        Tmpi3 = "2000,2000"
        Tmpi4 = "S NO,Date"

        Call Sk_LoadCusparty(smv, 0, Tmpi4, Tmpi3, TmpI1,
                                  1, pms.G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing,
                                  Nothing, 0, Nothing, Nothing, Nothing,
                                  0, Nothing, Nothing, 0, Nothing, Nothing,
                                  Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                                  False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing,
                                  "Select The Range", "")


        ' temp is cleared before the ticked challans are stored, so the IN subquery at 999 sees
        ' only this run's selection.
        str = "delete * from temp"
        pms.Db.Execute(str)
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        ' Each ticked challan number is saved through Mytable334 in dlong and appended to carr
        ' with a trailing space. carr then becomes the header's challanno and serves as the
        ' empty-selection test.
        For z As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 1) = 1 Then
                gna = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 2)
                pms.Mytable334.AddNew()
                pms.Mytable334.Fields("dlong").Value = Val(LTrim(RTrim(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 2))))
                carr = carr & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(z, 2) & " "
                pms.Mytable334.Update(1, False)
            End If
        Next

        If LTrim(RTrim(carr)) = "" Then
            MsgBox(CStr("No Challan Found." & vbCrLf & " Conversion Has Not Been Completed !!!!"))
            Exit Sub
        End If

        ' A single recordset gathers the detail rows of every chosen challan by matching val(sno)
        ' against the stored dlong values. All of those rows end up under the one purchase number.
        alt = "select challandetail.* from challandetail where val(sno) in (select temp.dlong from temp)"
        rstuni = pms.Db.OpenRecordset(alt, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' If the computed number already exists in Mytable under purchase1, the user is sent back
        ' to the date prompt, and the number is then recomputed from the purchase table.
        pms.Mytable.Seek("=", row)

        If pms.Mytable.NoMatch = False Then
            MsgBox("Duplicate Invoice Can Not Be Created !!!")
            GoTo modinv

        End If

        pms.Mytable3.Index = "party2"
        np = 0

        lstUserLog = New List(Of PmsUtl.UserLogModel)

        If rstuni.RecordCount > 0 Then
            rstuni.MoveFirst()
            While rstuni.EOF = False
                ' The log entry takes the line position from the challan's own ProductPos rather
                ' than from a running counter.
                lstUserLog.Add(New PmsUtl.UserLogModel(CLng(rstuni.Fields("pno1").Value),
                                       CStr(rstuni.Fields("batchno").Value),
                                       0, CDbl(rstuni.Fields("discountper").Value),
                                       "N", CInt(rstuni.Fields("ProductPos").Value)))
                msno = rstuni.Fields("sno").Value
                pms.Mytable1.AddNew()
                ' Every line gets the same purchase number, row. Fields are copied without null
                ' tests, unlike the other overload.
                pms.Mytable1.Fields("sno").Value = row

                pms.Mytable1.Fields("pno1").Value = rstuni.Fields("pno1").Value
                pms.Mytable1.Fields("pno2").Value = rstuni.Fields("pno2").Value
                pms.Mytable1.Fields("qtybilled").Value = rstuni.Fields("qtybilled").Value
                pms.Mytable1.Fields("total").Value = rstuni.Fields("total").Value
                cnt = cnt + rstuni.Fields("total").Value
                pms.Mytable1.Fields("qtyfree").Value = rstuni.Fields("qtyfree").Value
                pms.Mytable1.Fields("tax").Value = rstuni.Fields("tax").Value
                mtax = mtax + rstuni.Fields("tax").Value
                pms.Mytable1.Fields("discountamount").Value = rstuni.Fields("discountamount").Value
                mdis = mdis + rstuni.Fields("discountamount").Value
                pms.Mytable1.Fields("discountper").Value = rstuni.Fields("discountper").Value

                pms.Mytable1.Fields("purchaserate").Value = rstuni.Fields("purchaserate").Value
                pms.Mytable1.Fields("salerate").Value = rstuni.Fields("salerate").Value
                pms.Mytable1.Fields("traderate").Value = rstuni.Fields("traderate").Value
                pms.Mytable1.Fields("instrate").Value = rstuni.Fields("instrate").Value

                pms.Mytable1.Fields("scheme").Value = rstuni.Fields("scheme").Value
                pms.Mytable1.Fields("actualrate").Value = rstuni.Fields("actualrate").Value
                pms.Mytable1.Fields("batchno").Value = rstuni.Fields("batchno").Value
                pms.Mytable1.Fields("expdate").Value = rstuni.Fields("expdate").Value
                pms.Mytable1.Fields("mrp").Value = rstuni.Fields("mrp").Value
                pms.Mytable1.Fields("qtyrepl").Value = rstuni.Fields("qtyrepl").Value
                pms.Mytable1.Fields("taxper").Value = rstuni.Fields("taxper").Value
                pms.Mytable1.Fields("packing").Value = rstuni.Fields("packing").Value
                pms.Mytable1.Fields("quantityactual").Value = rstuni.Fields("quantityactual").Value
                pms.Mytable1.Fields("leakage").Value = rstuni.Fields("leakage").Value
                pms.Mytable1.Fields("short").Value = rstuni.Fields("short").Value
                pms.Mytable1.Fields("netrate").Value = rstuni.Fields("netrate").Value
                pms.Mytable1.Fields("excise").Value = rstuni.Fields("excise").Value
                pms.Mytable1.Fields("CstSuffered").Value = rstuni.Fields("CstSuffered").Value
                pms.Mytable1.Fields("ExciseCstAmt").Value = rstuni.Fields("ExciseCstAmt").Value
                pms.Mytable1.Fields("PRateWExcise").Value = rstuni.Fields("PRateWExcise").Value
                pms.Mytable1.Fields("FExcise").Value = rstuni.Fields("FExcise").Value
                pms.Mytable1.Fields("SchDis").Value = rstuni.Fields("SchDis").Value
                pms.Mytable1.Fields("GodownName").Value = rstuni.Fields("GodownName").Value
                pms.Mytable1.Fields("PackNo").Value = msno
                np = np + rstuni.Fields("ExciseCstAmt").Value

                'updating challancnv table
                rstuni.Edit()
                ' Marks the source row converted: convqty is billed + free + replacement, and
                ' conv_Inv holds the purchase number.
                rstuni.Fields("convqty").Value = rstuni.Fields("qtybilled").Value + rstuni.Fields("qtyfree").Value + rstuni.Fields("qtyrepl").Value
                rstuni.Fields("conv_Inv").Value = row
                rstuni.Update(1, False)

                i = i + 1
                pms.Mytable1.Update(1, False)
                rstuni.MoveNext()
            End While

            rcnt = 0
            j = 0
            len1 = 0
            colCnt = 0

            If i > 0 Then
                ' save header
                pms.Mytable.AddNew()
                pms.Mytable.Fields("sno").Value = row
                ' sdate is assigned the dd/MM/yyyy text directly, while the other overload passes
                ' it through CDate first.
                pms.Mytable.Fields("sdate").Value = txtdate
                pms.Mytable.Fields("challanno").Value = carr
                ' As in the single mode of the other overload, msno still holds the last detail
                ' row's challan number, so the header fields come from that challan's Mytable303
                ' record.
                pms.Mytable303.Seek("=", msno)
                If pms.Mytable303.NoMatch = False Then
                    pms.Mytable.Fields("invno").Value = pms.Mytable303.Fields("invno").Value

                    pms.Mytable.Fields("invdate").Value = pms.Mytable303.Fields("invdate").Value


                    pms.Mytable.Fields("transport").Value = pms.Mytable303.Fields("transport").Value

                    pms.Mytable.Fields("rdpermitno").Value = pms.Mytable303.Fields("rdpermitno").Value

                    pms.Mytable.Fields("noofcases").Value = pms.Mytable303.Fields("noofcases").Value
                    pms.Mytable.Fields("orderno").Value = pms.Mytable303.Fields("orderno").Value

                    If Not IsDBNull(pms.Mytable303.Fields("orderdate").Value) Then
                        ' Order, LR, due and challan dates are reformatted to dd/MM/yyyy text
                        ' before being stored. Null values stay Null.
                        pms.Mytable.Fields("orderdate").Value = Format(pms.Mytable303.Fields("orderdate").Value, "dd/MM/yyyy")
                    Else
                        pms.Mytable.Fields("orderdate").Value = System.DBNull.Value
                    End If
                    pms.Mytable.Fields("lrno").Value = pms.Mytable303.Fields("lrno").Value

                    If Not IsDBNull(pms.Mytable303.Fields("lrdate").Value) Then
                        pms.Mytable.Fields("lrdate").Value = Format(pms.Mytable303.Fields("lrdate").Value, "dd/MM/yyyy")
                    Else
                        pms.Mytable.Fields("lrdate").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(pms.Mytable303.Fields("duedate").Value) Then
                        pms.Mytable.Fields("duedate").Value = Format(pms.Mytable303.Fields("duedate").Value, "dd/MM/yyyy")
                    Else
                        pms.Mytable.Fields("duedate").Value = System.DBNull.Value
                    End If
                    pms.Mytable.Fields("remarks").Value = pms.Mytable303.Fields("remarks").Value

                    If Not IsDBNull(pms.Mytable303.Fields("challandate").Value) Then
                        pms.Mytable.Fields("challandate").Value = Format(pms.Mytable303.Fields("challandate").Value, "dd/MM/yyyy")
                    Else
                        pms.Mytable.Fields("challandate").Value = System.DBNull.Value
                    End If

                    pms.Mytable.Fields("Exciseamt").Value = np

                End If

                pms.Mytable.Fields("pcode").Value = tstr
                pms.Mytable.Fields("total").Value = cnt

                c = 0

                ' The cash discount rule is the same as in the other overload: only a positive
                ' cashdiscountper sets cashdiscounton and brings in the stored cashdiscount amount
                ' as c.
                If pms.Mytable303.Fields("cashdiscountper").Value > 0 Then
                    pms.Mytable.Fields("cashdiscounton").Value = ((cnt + (mtax) - (mdis)))
                    c = pms.Mytable303.Fields("cashdiscount").Value

                    pms.Mytable.Fields("cashdiscount").Value = pms.Mytable303.Fields("cashdiscount").Value
                    pms.Mytable.Fields("cashdiscountper").Value = pms.Mytable303.Fields("cashdiscountper").Value
                End If
                pms.Mytable.Fields("noitem").Value = i
                pms.Mytable.Fields("total").Value = cnt
                pms.Mytable.Fields("prodtax").Value = mtax
                pms.Mytable.Fields("proddis").Value = mdis

                pms.Mytable.Fields("frieght").Value = pms.Mytable303.Fields("frieght").Value

                ' Same rounded formula as the other overload: total + tax − discount + mfre − cash
                ' discount, with halves rounded to even.
                pms.Mytable.Fields("gross").Value = Math.Round((cnt + (mtax) - (mdis)) + mfre - c)
                pms.Mytable.Fields("invamt").Value = Math.Round((cnt + (mtax) - (mdis)) + mfre - c)
                pms.Mytable.Update(1, False)

                ' The conversion is logged with the purchase number and the per-line list once the
                ' header is saved.
                PmsUtl.WriteUserlog_Thread("CHALLAN TO PURCHASE CONVERSION", row, "PURCHASE",
                                    0, mtax, mdis,
                                    pms.Mytable303.Fields("frieght").Value, "", lstUserLog, 1, 2101)
                ' Walks the stored challan numbers from the first record and marks each challan as
                ' converted to purchase row with type 'PUR', using the same three updates as the
                ' other overload.
                If pms.Mytable334.RecordCount > 0 Then
                    pms.Mytable334.MoveFirst()
                End If
                While pms.Mytable334.EOF = False
                    msno = pms.Mytable334.Fields("dlong").Value

                    str = "update challan set convert=true where sno='" & LTrim(RTrim(msno)) & "'"
                    pms.Db.Execute(str)
                    str = "update challan set con_inv='" & LTrim(RTrim(row)) & "' where sno='" & LTrim(RTrim(msno)) & "'"
                    pms.Db.Execute(str)
                    str = "update challan set con_inv='" & LTrim(RTrim(row)) & "', Con_InvType='PUR' where sno='" & LTrim(RTrim(msno)) & "'"
                    pms.Db.Execute(str)
                    pms.Mytable334.MoveNext()
                End While

                ' check the next sno available for new purchase
                Dim rstNext As Recordset
                ' The next free number is recomputed as max + 1 after the header is saved.
                rstNext = pms.Db.OpenRecordset("select max(val(sno)) as aq from purchase", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rstNext.Fields("aq").Value) = False Then
                    row = rstNext.Fields("aq").Value + 1
                End If
                i = 0
                cnt = 0
                mdis = 0
                mtax = 0

            End If
        End If
        If tcnt = 1 Then
            MsgBox("Conversion Has Not Been Completed !!!!")

        Else
            MsgBox("Conversion Has Been Completed ????")
        End If
        pms.Mytable3.Index = "party1"
    End Sub
    ''' <summary>
    ''' Returns a quantity balance for the products in ppno and the salespersons in form11var,
    ''' counted from the day before the company's yearfrom up to the date bound taken from cdt_2.
    ''' Company-order and transfer-out quantities are added, while OrderIn and sale quantities are
    ''' subtracted; for example, 100 ordered, 20 in, 30 sold and 5 transferred give 100 − 20 − 30 +
    ''' 5 = 55. ppno and form11var are placed straight into IN lists, so each must already be a
    ''' comma-separated list of values.
    ''' </summary>
    Function Nk_OpennigBalance(ByRef cdt_2 As Object, ByRef form11var As Object, ByRef ppno As Object, ByRef Con As ADODB.Connection)
        On Error Resume Next
        On Error Resume Next
        Dim SQL As String = ""
        Dim rsBal As New ADODB.Recordset
        Dim fromdatebal, todatebal As String
        Dim cdt_1 As Date
        Dim rs As New ADODB.Recordset
        Dim iscn As Double



        ' Only the current row of company is read, which is the first one the static cursor
        ' returns, to get yearfrom.
        SQL = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(SQL, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        cdt_1 = CDate(rs.Fields("yearfrom").Value).AddDays(-1)

        ' If the start bound falls after cdt_2, nothing is summed and the function returns iscn,
        ' which is still 0.
        If cdt_1 > cdt_2 Then
            Nk_OpennigBalance = iscn
            Exit Function
        Else
            ' Both bounds are written month-first because Access reads #...# literals that way.
            ' The upper bound is cdt_2 - 1.
            fromdatebal = Format(cdt_1, "MM/dd/yyyy")
            todatebal = Format(cdt_2 - 1, "MM/dd/yyyy")
            SQL = "select sum(companyorderdetail.quantity+companyorderdetail.free)as isqty from companyorderdetail left join companyorder on companyorder.sno=companyorderdetail.sno where companyorder.salespersonno in (" & form11var & ") and companyorder.date between # " & fromdatebal & "# and # " & todatebal & "#  and companyorderdetail.pno1 in(" & ppno & ")"
            rsBal.Open(SQL, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' A SUM over no matching rows returns Null, which is skipped, so a table with no
            ' activity leaves iscn unchanged.
            If IsDBNull(rsBal.Fields("isqty").Value) = False Then
                iscn = iscn + Val(rsBal.Fields("isqty").Value)

            End If

            ' The recordset is closed so that the same rsBal object can be opened again for the
            ' next query.
            rsBal.Close()

            SQL = "select sum(OrderIndetail.quantity+OrderIndetail.free)as isqty from OrderIndetail left join OrderIn on OrderIn.sno=OrderIndetail.sno where OrderIn.salespersonno in(" & form11var & ") and OrderIn.date between # " & fromdatebal & "# and # " & todatebal & "# and OrderIndetail.pno1 in(" & ppno & " )"
            rsBal.Open(SQL, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If IsDBNull(rsBal.Fields("isqty").Value) = False Then
                iscn = iscn - Val(rsBal.Fields("isqty").Value)

            End If

            rsBal.Close()


            ' Sale quantities count quantity, freequantity and repqty. The sale table is joined on
            ' invno rather than sno.
            SQL = "select sum(saledetail.quantity+saledetail.freequantity+saledetail.repqty) as isqty from (saledetail left join sale on sale.invno=saledetail.invno) where sale.salespersonno in(" & form11var & ") and sale.invdate between # " & fromdatebal & "# and # " & todatebal & "# and saledetail.pno1 in (" & ppno & " )"
            rsBal.Open(SQL, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If IsDBNull(rsBal.Fields("isqty").Value) = False Then
                iscn = iscn - Val(rsBal.Fields("isqty").Value)

            End If
            rsBal.Close()

            ' Transfer-out quantities are summed the same way as sales, but are added back into
            ' the balance.
            SQL = "select sum(transferoutdetail.quantity+transferoutdetail.freequantity+transferoutdetail.repqty) as isqty from (transferoutdetail left join transferout on transferout.invno=transferoutdetail.invno) where transferout.salespersonno in(" & form11var & ") and transferout.invdate between # " & fromdatebal & "# and # " & todatebal & "# and transferoutdetail.pno1 in (" & ppno & " )"
            rsBal.Open(SQL, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If IsDBNull(rsBal.Fields("isqty").Value) = False Then
                iscn = iscn + Val(rsBal.Fields("isqty").Value)

            End If
            rsBal.Close()
            Nk_OpennigBalance = iscn

        End If
    End Function
End Module
