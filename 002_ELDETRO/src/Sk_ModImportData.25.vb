' Copies invoices that the user picks from the database on con1 into the one on Con, giving each a
' new number from the current bill series. It handles sales, transfers out or packing, and one
' function drives the whole flow. It lists candidate invoices by date range and tax plan in a
' modal picker. For each picked invoice it exports the referenced party, product and tax-plan
' masters, copies the header, the lines and any optional adjustment, return and side tables, moves
' stock in the DAO databases, and in tax-plan mode recomputes header totals. It then clears XXX
' entries, marks source numbers as used in an invoice-number list and returns how many invoices
' were copied.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Imports VB = Microsoft.VisualBasic
Imports StrFormat

Partial Module Sk_ModImportData
    ''' <summary>
    ''' P_Name chooses the document kind ("SALE", "TRANSFEROUT" or "PACKING"), and p_Dt1/p_Dt2 bound
    ''' Invdate. P_TaxPlan and P_Salesman are pasted straight into SQL IN lists, so they must
    ''' already be comma-separated and quoted as the columns need. P_Rtx above zero turns on
    ''' tax-plan-filtered copying with recomputed totals. P_Adj and P_Ret add adjustment and return
    ''' copying. P_Tdb is the database file that new stock rows go into, and P_StockFld is the
    ''' column list copied into them. No return type is declared, so the count assigned at the end
    ''' comes back as an Object.
    ''' </summary>
    Function JK_ImportSaleToutNewBySelectedSno(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, Optional ByRef P_SaleStartNo As String = "", Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False)
        ' Any runtime error jumps to Err1, whose Resume Next continues at the statement after the
        ' failing one. A failed query, open or field copy therefore does not stop the import. The
        ' following steps run against whatever state the recordsets and variables were left in, so
        ' one invoice can end up partly copied.
        On Error GoTo Err1
        ' Arguments left as Nothing become empty strings, so the string comparisons and SQL
        ' concatenation below never work on a null reference. Because the parameters are ByRef,
        ' the caller's variables are replaced as well.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_SaleStartNo Is Nothing Then P_SaleStartNo = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""
        Dim PDel As Integer
        Dim Pcnt As Integer
        Dim P3 As Double
        Dim Pt0 As Double
        Dim Pt As Double
        Dim Pt1 As Double
        Dim Pt2 As Double
        Dim Pt3 As Double
        Dim Pt4 As Double
        Dim PNC As Integer
        Dim PStat As String
        Dim Pt5 As Double
        Dim Ptr As Double
        Dim Ptx As Double
        Dim Ptd As Double
        Dim pm As Double
        Dim pl As Double
        Dim PNT As Integer
        Dim PNI As Integer
        Dim Pstk As Integer
        Dim Pr3 As Double
        Dim PBatch As String
        Dim Pid As Integer
        Dim PRnd As Integer
        Dim PInvList As String
        Dim Pfd As Integer
        Dim Prq As Integer
        Dim PTax As String
        Dim P33 As Integer
        Dim P3g As Integer
        Dim Pcd As Integer
        Dim Pinv As Integer
        Dim Pif As Integer
        Dim Pk As Integer
        Dim SInvno As String
        Dim PTitle As String
        Dim Plst As Integer
        Dim Prn As Integer
        Dim psize As Integer
        Dim FrmSelect As Object
        Dim RsColChk As String
        Dim RsColTbl As String
        Dim SizeChk As String
        Dim SizeTbl As String
        Dim SdataChk As String
        Dim SdataTbl As String
        Dim FooterChk As String
        Dim FooterTbl As String
        Dim TMIMIidChk As String
        Dim TMIIdChk As String
        Dim SNOSChk As String
        Dim PTP As String
        Dim TMIMIid As String
        Dim TMIId As String
        Dim NInvno As String
        Dim SNOS As String
        Dim pint3 As Integer
        Dim rsDest As ADODB.Recordset
        Dim rsSrc As ADODB.Recordset
        Dim rsSpare1 As New ADODB.Recordset
        Dim rsTmp As New ADODB.Recordset
        Dim rsInv As New ADODB.Recordset
        Dim rsSpare2 As New ADODB.Recordset
        Dim sInvSmT As String
        Dim sInvSm As String
        Dim sItemT As String
        Dim sItem As String
        Dim sSrcHeadT As String
        Dim sDstHeadT As String
        Dim sSrcDetT As String
        Dim sDstDetT As String
        Dim sSrcHead As String
        Dim sDstHead As String
        Dim sSrcDet As String
        Dim sDstDet As String
        Dim sSrcAdj As String
        Dim sDstAdj As String
        Dim sSrcSdata As String
        Dim sDstSdata As String
        Dim sSrcSize As String
        Dim sDstSize As String
        Dim sSrcFooter As String
        Dim sDstFooter As String
        Dim sSrcRsCol As String
        Dim sDstRsCol As String
        Dim sSrcSdataTo As String
        Dim sDstSdataTo As String
        Dim sSrcSizeTo As String
        Dim sDstSizeTo As String
        Dim sSrcFooterTo As String
        Dim sDstFooterTo As String
        Dim sSrcRsColTo As String
        Dim sDstRsColTo As String
        Dim sStockQtyT As String
        Dim sStockQty As String
        Dim sTotals As String
        Dim sSrcRetT As String
        Dim sDstRetT As String
        Dim sRetItemT As String
        Dim sSrcRet As String
        Dim sDstRet As String
        Dim sRetItem As String
        Dim sRetQtyT As String
        Dim sRetQty As String
        Dim PMsg As String
        Dim Ptot As Integer
        Dim Pcur As Integer
        ' The literal "NoSelection" in place of a start number means no fixed series was chosen.
        ' pint3 = 1 then makes each invoice request its new number in the series given by the
        ' prefix of its own source number, instead of one shared prefix.
        If P_SaleStartNo = "NoSelection" Then
            pint3 = 1
        Else
            pint3 = 0
        End If
        ' Each document kind maps to its header table (SNOS), line table (TMIId) and return-line
        ' table (TMIMIid). PTP lists the Adjustvalue Type codes that the rollback block deletes.
        ' PACKING sets no PTP and forces P_Adj off, so a packing import never copies adjustments.
        ' Any other P_Name leaves all table names empty, and every query built from them fails and
        ' is skipped under Resume Next.
        If P_Name = "SALE" Then
            SNOS = "Sale"
            TMIId = "Saledetail"
            TMIMIid = "Salesreturndetail"
            PTP = "'1','11'"
        End If
        If P_Name = "TRANSFEROUT" Then
            SNOS = "TransferOut"
            TMIId = "TransferOutdetail"
            TMIMIid = "Toutreturndetail"
            PTP = "'31','32'"
        End If
        If P_Name = "PACKING" Then
            SNOS = "Pack"
            TMIId = "Packdetail"
            TMIMIid = "Packreturndetail"
            P_Adj = False
        End If
        ' Sk_TablesSameField receives the same table name for the destination connection (Con) and
        ' the source connection (con1). Its result is kept as a string for each table.
        SNOSChk = Sk_TablesSameField(SNOS, SNOS, Con, con1, "")
        TMIIdChk = Sk_TablesSameField(TMIId, TMIId, Con, con1, "")
        TMIMIidChk = Sk_TablesSameField(TMIMIid, TMIMIid, Con, con1, "")
        ' Footer, Sdata, Size and RsCollection tables are looked up only for sales and transfers
        ' out. A nonblank check string for a table is what later allows its rows to be copied, and
        ' in the rollback block deleted. For PACKING these strings stay unassigned and are never
        ' trimmed, because every later use sits inside a SALE or TRANSFEROUT branch.
        If P_Name = "SALE" Or P_Name = "TRANSFEROUT" Then
            FooterTbl = "Footerdetail"
            FooterChk = Sk_TablesSameField(FooterTbl, FooterTbl, Con, con1, "")
            SdataTbl = "Sdatadetail"
            SdataChk = Sk_TablesSameField(SdataTbl, SdataTbl, Con, con1, "")
            SizeTbl = "Sizedata"
            SizeChk = Sk_TablesSameField(SizeTbl, SizeTbl, Con, con1, "")
            RsColTbl = "RsCollectionDetail"
            RsColChk = Sk_TablesSameField(RsColTbl, RsColTbl, Con, con1, "")
        End If
        ' Candidates come from the source connection con1. Headers are joined to their lines and
        ' kept when Invdate falls between p_Dt1 and p_Dt2 and the trimmed line Taxper is in
        ' P_TaxPlan. The dates are placed inside # literals, so they must be text the provider can
        ' parse as dates. Salesman filtering applies only when P_STx is numerically positive and
        ' P_Salesman is not blank. DISTINCT turns the one-row-per-line join back into one row per
        ' invoice.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            ' In tax-plan mode only Invno, Pcode and Invdate are fetched. The other mode selects
            ' every header column, which later supplies Salespersonno. The salesman queries have
            ' no ORDER BY, so the picker shows those rows in whatever order the provider returns
            ' them.
            If P_Rtx > 0 Then
                sInvSmT = "Select Distinct " & SNOS & ".Invno As Invno," & SNOS & ".Pcode As Pcode ," & SNOS & ".Invdate as Invdate  From " & SNOS & " INNER JOIN " & TMIId & " On " & SNOS & ".Invno = " & TMIId & ".Invno Where " & SNOS & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ") And " & SNOS & ".Salespersonno In (" & P_Salesman & ")"
                rsInv.Open(sInvSmT, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                sInvSm = "Select Distinct " & SNOS & ".* From " & SNOS & " INNER JOIN " & TMIId & " On " & SNOS & ".Invno = " & TMIId & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ") And " & SNOS & ".Salespersonno In (" & P_Salesman & ")"
                rsInv.Open(sInvSm, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        Else
            ' Without a salesman filter the same two query shapes are used, ordered by invdate so
            ' the picker lists invoices by date.
            If P_Rtx > 0 Then
                rsInv.Open("Select Distinct " & SNOS & ".Invno As Invno, " & SNOS & ".Pcode As Pcode ," & SNOS & ".Invdate as Invdate  From " & SNOS & " INNER JOIN " & TMIId & " On " & SNOS & ".Invno = " & TMIId & ".Invno Where " & SNOS & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ") order by invdate ", con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                rsInv.Open("Select Distinct " & SNOS & ".* From " & SNOS & " INNER JOIN " & TMIId & " On " & SNOS & ".Invno = " & TMIId & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ") order by invdate ", con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        End If
        ' psize is the bill-series size parameter. The code treats the first psize - 1 characters
        ' of a number as the series name and the characters from position psize on as the serial.
        ' With psize 3 and number "AB0045", the series is "AB" and the serial is Val("0045") = 45.
        psize = KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0)

        ' RecordCount is dependable here because rsInv was opened with a static cursor. If nothing
        ' matches, the whole import block is skipped and the function returns 0.
        Prn = rsInv.RecordCount
        Dim cClltn As New Collection
        If Prn > 0 Then
            ' The picker list is cleared and refilled on each call, one line per candidate in
            ' recordset order, so list index and record position match. The picker form is used
            ' through late binding on the Object variable.
            With FrmSelect
                .List1.Clear()
                .List1.ColumnWidths = 350
                rsInv.MoveFirst()
                While rsInv.EOF = False
                    ' Each line reads "Invno    Invdate    party name", with four spaces between
                    ' the parts. The party name is looked up by Pcode in the party table on con1.
                    ' The selection check below rebuilds exactly this text, so both places must
                    ' change together.
                    .List1.AddItem(rsInv.Fields("Invno").Value & "    " & rsInv.Fields("Invdate").Value & "    " & SK_CodeStr("pname", "pcode", rsInv.Fields("Pcode").Value, "party", con1))
                    rsInv.MoveNext()
                End While
                rsInv.MoveFirst()
                .Label2.Caption = "For " & SNOS
                ' Show(1) opens the picker modally. Execution resumes only after the user closes
                ' it, with the chosen rows still marked as selected in List1.
                .Show(1)
                ' The list and rsInv are walked in step, one MoveNext per list index. An Invno is
                ' collected only when its row is selected and the row text still equals the text
                ' rebuilt from the current record. A mismatch, such as a renamed party, leaves
                ' that invoice unpicked.
                For Plst = 0 To .List1.ListCount - 1
                    If .List1.Selected(Plst) = True And .List1.List(Plst) = rsInv.Fields("Invno").Value & "    " & rsInv.Fields("Invdate").Value & "    " & SK_CodeStr("pname", "pcode", rsInv.Fields("Pcode").Value, "party", con1) Then
                        cClltn.Add(rsInv.Fields("Invno").Value)
                    Else
                    End If
                    rsInv.MoveNext()
                Next
                ' Rewinding lets the main loop visit every candidate again. From here on, whether
                ' an invoice is picked depends on membership in cClltn, not on list position.
                rsInv.MoveFirst()
            End With
            Ptot = Prn + 2
            Pcur = 1
            PTitle = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
            ' PInvSnos gathers quoted keys made of P_Name plus the new number, both upper-cased.
            ' For example "SALE" and "AB0045" give 'SALEAB0045'. After the loop these keys drive
            ' one cleanup of table XXX.
            Dim PInvSnos As String = ""
            Do While rsInv.EOF = False
                SInvno = rsInv.Fields("Invno").Value
                Pk = 0
                ' A linear search of the picked numbers. Pk = 5 only means "found". Unpicked
                ' candidates skip the copy entirely and fall through to the bookkeeping at the
                ' bottom of the loop.
                For Pif = 1 To cClltn.Count
                    If SInvno = cClltn(Pif) Then
                        Pk = 5
                        Exit For
                    End If
                Next
                If Pk = 0 Then
                Else
                    ' pmsessgb.Main is run again, with the login globals, for every picked invoice
                    ' before a new number is requested from the series routines.
                    pmsessgb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)


                    ' A throwaway TextBox receives the issued number.
                    ' JK_NewMultiSeriesNo_SeriesSALE writes into it, and NInvno is read from its
                    ' Text after the accept call.
                    Dim tb1 As New TextBox
                    ' With a series size above 1 and "NoSelection", the prefix is cut from the
                    ' source number. For example, psize 3 and "AB0123" give "AB". Because
                    ' P_SaleStartNo is ByRef, the caller's value is overwritten too. A blank
                    ' prefix asks for the default series. With psize 1 or less, the caller's
                    ' P_SaleStartNo is passed unchanged. Every request uses the login date, not
                    ' the invoice date.
                    If psize > 1 Then
                        If pint3 = 1 Then
                            P_SaleStartNo = Mid(rsInv.Fields("invno").Value, 1, psize - 1)
                        End If
                        If Trim(P_SaleStartNo) = "" Then
                            pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(tb1, "", Format(asLoginDate, "dd/MM/yyyy"), "", 0, "111111", False)
                        Else
                            pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(tb1, P_SaleStartNo, Format(asLoginDate, "dd/MM/yyyy"), "", 0, "111111", False)
                        End If
                    Else
                        pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(tb1, P_SaleStartNo, Format(asLoginDate, "dd/MM/yyyy"), "", 0, "111111", False)
                    End If
                    ' JK_AcceptSale is passed NInvno and the same "111111" code as the numbering
                    ' call. NInvno is reloaded from tb1 only on the next line.
                    pmsessgb.JK_AcceptSale(NInvno, "111111")
                    NInvno = tb1.Text
                    ' An empty result from the series routines falls back to number "1".
                    If NInvno = "" Then
                        NInvno = "1"
                    End If
                    SInvno = rsInv.Fields("Invno").Value
                    ' This update sets Invno to itself, so nothing changes. It runs only so that
                    ' RecordsAffected reports how many headers in P_Db already carry the new
                    ' number. Masters, copies, stock and the count all depend on that number being
                    ' zero. When it is not, the invoice is skipped but still passes through the
                    ' bookkeeping below.
                    P_Db.Execute("Update " & SNOS & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & NInvno.Trim & "'")
                    Pinv = P_Db.RecordsAffected
                    If Pinv = 0 Then
                        ' The customer (Pcode) and the salesperson (Salespersonno) both go through
                        ' Sk_CheckExportParty before the invoice that refers to them is copied. A
                        ' code whose Val is zero or less is skipped.
                        Pcd = rsInv.Fields("Pcode").Value
                        If Val(Pcd) > 0 Then
                            Sk_CheckExportParty(Pcd, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        Pcd = rsInv.Fields("Salespersonno").Value
                        If Val(Pcd) > 0 Then
                            Sk_CheckExportParty(Pcd, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        ' Each line's product (Pno1) and tax plan (Taxper) are exported the same
                        ' way. In tax-plan mode only lines whose trimmed Taxper is in P_TaxPlan
                        ' are visited, so masters used only by excluded lines are not exported.
                        If P_Rtx > 0 Then
                            sItemT = "Select " & TMIId & ".Pno1 As Pno1," & TMIId & ".Taxper As Taxper From " & SNOS & " INNER JOIN " & TMIId & " On " & SNOS & ".Invno = " & TMIId & ".Invno Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & SInvno.Trim & "' And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ")"
                            rsTmp.Open(sItemT, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        Else
                            sItem = "Select " & TMIId & ".* From " & SNOS & " INNER JOIN " & TMIId & " On " & SNOS & ".Invno = " & TMIId & ".Invno Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & SInvno.Trim & "'"
                            rsTmp.Open(sItem, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        End If
                        P3g = rsTmp.RecordCount
                        If P3g > 0 Then
                            Do While rsTmp.EOF = False
                                P33 = rsTmp.Fields("Pno1").Value
                                PTax = rsTmp.Fields("Taxper").Value
                                If Val(P33) > 0 Then
                                    Sk_CheckExportProduct(P33, P_Db, P_Db1, Con, con1, P_Tdb)
                                End If
                                If PTax.Trim <> "" Then
                                    Sk_CheckExportTaxPlan(PTax, P_Db, P_Db1, Con, con1, P_Tdb)
                                End If
                                rsTmp.MoveNext()
                            Loop
                        End If
                        ' rsTmp is closed so it can be reopened for the stock query. rsDest and
                        ' rsSrc are created fresh for this invoice and then opened and closed in
                        ' turn for every table copied below.
                        If Not rsTmp Is Nothing Then rsTmp.Close()
                        rsDest = New ADODB.Recordset
                        rsSrc = New ADODB.Recordset
                        ' Tax-plan mode copies the header, then only the lines whose Taxper is in
                        ' P_TaxPlan. Adjustment rows are not copied in this mode, whatever P_Adj
                        ' says.
                        If P_Rtx > 0 Then
                            sSrcHeadT = "select * from " & SNOS & " Where Ltrim(Rtrim(Invno)) = '" & SInvno.Trim & "'"
                            rsSrc.Open(sSrcHeadT, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            sDstHeadT = "select * from " & SNOS & " Where Ltrim(Rtrim(Invno)) = '" & NInvno.Trim & "'"
                            ' The destination query finds rows that already hold the new number on
                            ' Con. It uses a static cursor with pessimistic locking so the rows
                            ' can be written. Prq, the destination row count, chooses between
                            ' adding a new row (0) and overwriting the row found.
                            rsDest.Open(sDstHeadT, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            If rsSrc.RecordCount > 0 Then
                                Prq = rsDest.RecordCount
                                If Prq = 0 Then
                                    rsDest.AddNew()
                                End If
                                ' When adding, the new number goes into column 0 first. When
                                ' overwriting, that value is saved at once. Column 0 then takes
                                ' the source's column 0, and each later column is copied by
                                ' position. Source and destination tables must therefore have the
                                ' same column order.
                                rsDest.Fields(0).Value = NInvno

                                If Prq > 0 Then
                                    rsDest.Update()
                                End If
                                rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                For Pfd = 1 To rsSrc.Fields.Count - 1
                                    ' CSNO and SeriesName are rebuilt from the new number rather
                                    ' than copied. With psize 3 and NInvno "AB0045", CSNO =
                                    ' Val(Mid("AB0045", 3)) = 45 and SeriesName = Mid("AB0045", 1,
                                    ' 2) = "AB".
                                    If rsSrc.Fields(Pfd).Name = "CSNO" Then
                                        rsDest.Fields(Pfd).Value = Val(Mid(NInvno, psize))
                                    ElseIf rsSrc.Fields(Pfd).Name = "SeriesName" Then
                                        rsDest.Fields(Pfd).Value = Mid(NInvno, 1, psize - 1)
                                    Else
                                        rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                    End If
                                Next Pfd
                                ' A new row is saved with Update. An existing row is saved with
                                ' UpdateBatch limited to the current record. The same save is
                                ' issued a second time just below.
                                If Prq = 0 Then
                                    rsDest.Update()
                                Else
                                    rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If Prq = 0 Then
                                    rsDest.Update()
                                Else
                                    rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                            End If
                            ' Both recordsets are closed before the next Open, because an open ADO
                            ' Recordset cannot be opened again.
                            If Not rsDest Is Nothing Then rsDest.Close()
                            If Not rsSrc Is Nothing Then rsSrc.Close()
                            ' Only lines whose taxper is in P_TaxPlan are read from the source and
                            ' matched in the destination. Here taxper is compared untrimmed,
                            ' unlike in the candidate query.
                            sSrcDetT = "select * from " & TMIId & " Where Ltrim(Rtrim(Invno)) = '" & SInvno.Trim & "' and taxper In (" & P_TaxPlan & ")"
                            rsSrc.Open(sSrcDetT, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            sDstDetT = "select * from " & TMIId & " Where Ltrim(Rtrim(Invno)) = '" & NInvno.Trim & "' and taxper In (" & P_TaxPlan & ")"
                            rsDest.Open(sDstDetT, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            If rsSrc.RecordCount > 0 Then
                                ' Prq is counted once per invoice. When the destination has no
                                ' lines yet, each source line gets its own new row. When it
                                ' already has lines, no row is added, and each source line in turn
                                ' is written over the destination's current row.
                                Prq = rsDest.RecordCount
                                Do While rsSrc.EOF = False
                                    If Prq = 0 Then
                                        rsDest.AddNew()
                                    End If
                                    rsDest.Fields(0).Value = NInvno
                                    If Prq > 0 Then
                                        rsDest.Update()
                                    End If
                                    rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                    For Pfd = 1 To rsSrc.Fields.Count - 1
                                        rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                    Next Pfd
                                    If Prq = 0 Then
                                        rsDest.Update()
                                    Else
                                        rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                    End If
                                    If Prq = 0 Then
                                        rsDest.Update()
                                    Else
                                        rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                    End If
                                    ' Only the source advances. The destination cursor is never
                                    ' moved, which is why existing destination rows are
                                    ' overwritten in place.
                                    rsSrc.MoveNext()
                                Loop
                            End If
                            If Not rsDest Is Nothing Then rsDest.Close()
                            If Not rsSrc Is Nothing Then rsSrc.Close()
                        Else
                            ' Full-copy mode copies the header the same way, with CSNO and
                            ' SeriesName rebuilt from the new number. It then copies every line of
                            ' the invoice, whatever its tax plan.
                            sSrcHead = "select * from " & SNOS & " Where Ltrim(Rtrim(Invno)) = '" & SInvno.Trim & "'"
                            rsSrc.Open(sSrcHead, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            sDstHead = "select * from " & SNOS & " Where Ltrim(Rtrim(Invno)) = '" & NInvno.Trim & "'"
                            rsDest.Open(sDstHead, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            If rsSrc.RecordCount > 0 Then
                                Prq = rsDest.RecordCount
                                If Prq = 0 Then
                                    rsDest.AddNew()
                                End If
                                rsDest.Fields(0).Value = NInvno
                                If Prq > 0 Then
                                    rsDest.Update()
                                End If
                                rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                For Pfd = 1 To rsSrc.Fields.Count - 1
                                    If rsSrc.Fields(Pfd).Name = "CSNO" Then
                                        rsDest.Fields(Pfd).Value = Val(Mid(NInvno, psize))
                                    ElseIf rsSrc.Fields(Pfd).Name = "SeriesName" Then
                                        rsDest.Fields(Pfd).Value = Mid(NInvno, 1, psize - 1)
                                    Else
                                        rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                    End If
                                Next Pfd
                                If Prq = 0 Then
                                    rsDest.Update()
                                Else
                                    rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If Prq = 0 Then
                                    rsDest.Update()
                                Else
                                    rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                            End If
                            If Not rsDest Is Nothing Then rsDest.Close()
                            If Not rsSrc Is Nothing Then rsSrc.Close()
                            ' Source lines are matched by the trimmed old number and written under
                            ' the new one by the same positional pattern.
                            sSrcDet = "select * from " & TMIId & " Where Ltrim(Rtrim(Invno)) = '" & SInvno.Trim & "'"
                            rsSrc.Open(sSrcDet, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            sDstDet = "select * from " & TMIId & " Where Ltrim(Rtrim(Invno)) = '" & NInvno & "'"
                            rsDest.Open(sDstDet, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            If rsSrc.RecordCount > 0 Then
                                Prq = rsDest.RecordCount
                                Do While rsSrc.EOF = False
                                    If Prq = 0 Then
                                        rsDest.AddNew()
                                    End If
                                    rsDest.Fields(0).Value = NInvno
                                    If Prq > 0 Then
                                        rsDest.Update()
                                    End If
                                    rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                    For Pfd = 1 To rsSrc.Fields.Count - 1
                                        rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                    Next Pfd
                                    If Prq = 0 Then
                                        rsDest.Update()
                                    Else
                                        rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                    End If
                                    If Prq = 0 Then
                                        rsDest.Update()
                                    Else
                                        rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                    End If
                                    rsSrc.MoveNext()
                                Loop
                            End If
                            If Not rsDest Is Nothing Then rsDest.Close()
                            If Not rsSrc Is Nothing Then rsSrc.Close()
                            ' With P_Adj set, the Adjustvalue rows whose Fromno is the old number
                            ' are copied, of every Type. The rollback block, by contrast, deletes
                            ' only the Types listed in PTP.
                            If P_Adj = True Then
                                sSrcAdj = "select * from Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & SInvno.Trim & "'"
                                rsSrc.Open(sSrcAdj, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstAdj = "select * from Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & NInvno.Trim & "'"
                                rsDest.Open(sDstAdj, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                        End If
                        ' Side tables are copied only for SALE and TRANSFEROUT, in both copy
                        ' modes, whether or not the header was written. Each table is filtered by
                        ' its own key column and type marker, and copied only when its check
                        ' string is nonblank.
                        If P_Name = "SALE" Then
                            If SdataChk.Trim <> "" Then
                                ' Sdata rows are matched on trimmed Sno with Stype = 'SALE'. All
                                ' rows are copied with the same positional pattern used for the
                                ' lines.
                                sSrcSdata = "select * from " & SdataTbl & " Where Ltrim(Rtrim(Sno)) = '" & SInvno.Trim & "'And Stype = 'SALE'"
                                rsSrc.Open(sSrcSdata, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstSdata = "select * from " & SdataTbl & " Where Ltrim(Rtrim(Sno)) = '" & NInvno.Trim & "'And Stype = 'SALE'"
                                rsDest.Open(sDstSdata, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                            ' Size rows are matched on trimmed rno with recordof = 'SALE'.
                            If SizeChk.Trim <> "" Then
                                sSrcSize = "select * from " & SizeTbl & " Where Ltrim(Rtrim(rno)) ='" & SInvno.Trim & "'And recordof = 'SALE'"
                                rsSrc.Open(sSrcSize, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstSize = "select * from " & SizeTbl & " Where Ltrim(Rtrim(rno)) = '" & NInvno.Trim & "'And recordof = 'SALE'"
                                rsDest.Open(sDstSize, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                            ' Footer rows are matched on trimmed mno with Type = 'SALE'.
                            If FooterChk.Trim <> "" Then
                                sSrcFooter = "select * from " & FooterTbl & " Where Ltrim(Rtrim(mno)) = '" & SInvno.Trim & "'And Type = 'SALE'"
                                rsSrc.Open(sSrcFooter, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstFooter = "select * from " & FooterTbl & " Where Ltrim(Rtrim(mno)) = '" & NInvno.Trim & "'And Type = 'SALE'"
                                rsDest.Open(sDstFooter, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If


                            ' Collection rows are matched on trimmed Invno with Invtype = 'SALE'.
                            If RsColChk.Trim <> "" Then
                                sSrcRsCol = "select * from " & RsColTbl & " Where Ltrim(Rtrim(Invno)) = '" & SInvno.Trim & "'And Invtype = 'SALE'"
                                rsSrc.Open(sSrcRsCol, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstRsCol = "select * from " & RsColTbl & " Where Ltrim(Rtrim(Invno)) = '" & NInvno.Trim & "'And Invtype = 'SALE'"
                                rsDest.Open(sDstRsCol, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                        ElseIf P_Name = "TRANSFEROUT" Then
                            ' Transfer-out copies repeat the sale ones table by table, using the
                            ' marker 'TOUT' in Stype, recordof, Type and Invtype instead of
                            ' 'SALE'.
                            If SdataChk.Trim <> "" Then
                                sSrcSdataTo = "select * from " & SdataTbl & " Where Ltrim(Rtrim(Sno)) = '" & SInvno.Trim & "'And Stype = 'TOUT'"
                                rsSrc.Open(sSrcSdataTo, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstSdataTo = "select * from " & SdataTbl & " Where Ltrim(Rtrim(Sno)) = '" & NInvno.Trim & "'And Stype = 'TOUT'"
                                rsDest.Open(sDstSdataTo, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                            ' Size rows for transfers out are matched on rno with recordof =
                            ' 'TOUT'. Column 0 first receives the trimmed new number before the
                            ' source value replaces it.
                            If SizeChk.Trim <> "" Then
                                sSrcSizeTo = "select * from " & SizeTbl & " Where Ltrim(Rtrim(rno)) = '" & SInvno.Trim & "' And recordof = 'TOUT'"
                                rsSrc.Open(sSrcSizeTo, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstSizeTo = "select * from " & SizeTbl & " Where Ltrim(Rtrim(rno)) = '" & NInvno.Trim & "' And recordof = 'TOUT'"
                                rsDest.Open(sDstSizeTo, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno.Trim
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                            ' Footer rows for transfers out are matched on mno with Type = 'TOUT'.
                            If FooterChk.Trim <> "" Then
                                sSrcFooterTo = "select * from " & FooterTbl & " Where Ltrim(Rtrim(mno)) = '" & SInvno.Trim & "' And Type = 'TOUT'"
                                rsSrc.Open(sSrcFooterTo, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstFooterTo = "select * from " & FooterTbl & " Where Ltrim(Rtrim(mno)) = '" & NInvno.Trim & "' And Type = 'TOUT'"
                                rsDest.Open(sDstFooterTo, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                            ' Collection rows for transfers out are matched on Invno with Invtype
                            ' = 'TOUT'.
                            If RsColChk.Trim <> "" Then
                                sSrcRsColTo = "select * from " & RsColTbl & " Where Ltrim(Rtrim(Invno)) = '" & SInvno.Trim & "' And Invtype = 'TOUT'"
                                rsSrc.Open(sSrcRsColTo, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstRsColTo = "select * from " & RsColTbl & " Where Ltrim(Rtrim(Invno)) = '" & NInvno.Trim & "' And Invtype = 'TOUT'"
                                rsDest.Open(sDstRsColTo, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                rsSrc.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                            End If
                        End If
                        ' PInvList accumulates the quoted new numbers of the invoices copied so
                        ' far, for example 'AB0045','AB0046'. The rollback block uses it as its IN
                        ' list.
                        If PInvList = "" Then
                            PInvList = "'" & NInvno & "'"
                        Else
                            PInvList = PInvList & ",'" & NInvno & "'"
                        End If
                        ' Stock movement is read back from the destination lines just written, on
                        ' Con, by the new number. Quantity, free quantity and replacement quantity
                        ' are summed per product and batch. In tax-plan mode only lines in
                        ' P_TaxPlan count, matching what was copied.
                        If P_Rtx > 0 Then
                            sStockQtyT = "Select " & TMIId & ".Pno1 As Pno1 ," & TMIId & ".Batchno As Batchno,Sum(" & TMIId & ".Quantity + " & TMIId & ".freequantity + " & TMIId & ".repqty) As Qty From " & TMIId & " Where Ltrim(Rtrim(" & TMIId & ".Invno)) = '" & NInvno.Trim & "' And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ") Group By " & TMIId & ".Pno1 ," & TMIId & ".Batchno"
                            rsTmp.Open(sStockQtyT, Con, ADODB.CursorTypeEnum.adOpenStatic)
                        Else
                            sStockQty = "Select " & TMIId & ".Pno1 As Pno1 ," & TMIId & ".Batchno As Batchno,Sum(" & TMIId & ".Quantity + " & TMIId & ".freequantity + " & TMIId & ".repqty) As Qty From " & TMIId & " Where Ltrim(Rtrim(" & TMIId & ".Invno)) = '" & NInvno.Trim & "' Group By " & TMIId & ".Pno1 ," & TMIId & ".Batchno"
                            rsTmp.Open(sStockQty, Con, ADODB.CursorTypeEnum.adOpenStatic)
                        End If
                        Prn = rsTmp.RecordCount
                        If Prn > 0 Then
                            PRnd = 0
                            Do While rsTmp.EOF = False
                                ' A null or empty Pno1, Batchno or Qty becomes 0, "" or 0. A line
                                ' without a batch therefore updates the stock row whose trimmed
                                ' Batchno is empty.
                                If IsDBNull(rsTmp.Fields("Pno1").Value) = False Then
                                    If rsTmp.Fields("Pno1").Value.ToString <> "" Then
                                        Pid = rsTmp.Fields("Pno1").Value
                                    Else
                                        Pid = 0
                                    End If
                                Else
                                    Pid = 0
                                End If
                                If IsDBNull(rsTmp.Fields("Batchno").Value) = False Then
                                    If rsTmp.Fields("Batchno").Value.ToString <> "" Then
                                        PBatch = rsTmp.Fields("Batchno").Value
                                    Else
                                        PBatch = ""
                                    End If
                                Else
                                    PBatch = ""
                                End If
                                If IsDBNull(rsTmp.Fields("Qty").Value) = False Then
                                    If rsTmp.Fields("Qty").Value.ToString <> "" Then
                                        Pr3 = rsTmp.Fields("Qty").Value
                                    Else
                                        Pr3 = 0
                                    End If
                                Else
                                    Pr3 = 0
                                End If
                                ' Stock in P_Db1 is lowered by the summed quantity. For example,
                                ' 10 sold, 2 free and 0 replaced lower Quantity by 12. The
                                ' affected count is then read from P_Db.RecordsAffected.
                                P_Db1.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Pr3) & " ) Where Val(Stock.Pno1) = '" & Pid & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & PBatch.Trim & "'")
                                Pstk = P_Db.RecordsAffected
                                ' When that count is zero, the quantity is negated (12 becomes
                                ' -12). A row is inserted into Stock in the file P_Tdb with that
                                ' quantity, and its P_StockFld columns are taken from the first
                                ' P_Db1 Stock row with the same product and batch, if there is
                                ' one.
                                If Val(Pstk) = 0 Then
                                    Pr3 = 0 - Val(Pr3)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Pr3) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pid & "' And Ltrim(Rtrim(Batchno)) = '" & PBatch.Trim & "'")
                                End If
                                rsTmp.MoveNext()
                            Loop
                        End If
                        If Not rsTmp Is Nothing Then rsTmp.Close()
                        ' In tax-plan mode the copied header still holds source totals that
                        ' covered every line, so totals are recomputed from the kept lines only.
                        ' The item count, quantity × rate total, tax and discount are stored.
                        ' Paid, cash discount fields and freight are set to 0.
                        If P_Rtx > 0 Then
                            sTotals = "Select count(" & TMIId & ".Pno1) As Nitem ,Sum(" & TMIId & ".Quantity * " & TMIId & ".rate) As Total,Sum(" & TMIId & ".Tax) As Tax,Sum(" & TMIId & ".discount) As dis From " & TMIId & " Where Ltrim(Rtrim(" & TMIId & ".Invno)) = '" & NInvno.Trim & "' And Ltrim(Rtrim(" & TMIId & ".Taxper)) In (" & P_TaxPlan & ")"
                            rsTmp.Open(sTotals, Con, ADODB.CursorTypeEnum.adOpenStatic)
                            PNI = rsTmp.RecordCount
                            If PNI > 0 Then
                                If IsDBNull(rsTmp.Fields("Nitem").Value) = False Then
                                    If rsTmp.Fields("Nitem").Value.ToString <> "" Then
                                        PNT = rsTmp.Fields("Nitem").Value
                                    Else
                                        PNT = 0
                                    End If
                                Else
                                    PNT = 0
                                End If
                                If IsDBNull(rsTmp.Fields("Total").Value) = False Then
                                    If rsTmp.Fields("Total").Value.ToString <> "" Then
                                        ' Format with "########0.00" returns text rounded to two
                                        ' decimals. Option Strict Off lets that text convert back
                                        ' into the Double.
                                        pl = Format(Val(rsTmp.Fields("Total").Value.ToString), "########0.00")
                                    Else
                                        pl = 0
                                    End If
                                Else
                                    pl = 0
                                End If
                                If IsDBNull(rsTmp.Fields("Tax").Value) = False Then
                                    If rsTmp.Fields("Tax").Value.ToString <> "" Then
                                        pm = Format(Val(rsTmp.Fields("Tax").Value.ToString), "########0.00")
                                    Else
                                        pm = 0
                                    End If
                                Else
                                    pm = 0
                                End If
                                If IsDBNull(rsTmp.Fields("Dis").Value) = False Then
                                    If rsTmp.Fields("Dis").Value.ToString <> "" Then
                                        Ptd = Format(Val(rsTmp.Fields("Dis").Value.ToString), "########0.00")
                                    Else
                                        Ptd = 0
                                    End If
                                Else
                                    Ptd = 0
                                End If
                                ' The net is total + tax - discount. Fix takes its whole part, and
                                ' adding 0.5 then stepping up or down picks the nearer whole
                                ' number, keeping an exact .5. For example, 1030.30 becomes 1030
                                ' with round-off -0.30, 1030.70 becomes 1031 with +0.30, and
                                ' 1030.50 stays with 0.
                                Ptx = Val(pl) + Val(pm) - Val(Ptd)
                                Ptr = Fix(Val(Ptx))
                                Ptr = Ptr + 0.5
                                If Val(Ptr) > Val(Ptx) Then
                                    Ptr = Ptr - 0.5
                                ElseIf Val(Ptr) < Val(Ptx) Then
                                    Ptr = Ptr + 0.5
                                End If
                                PRnd = 5
                                Pt5 = Val(Ptr) - Val(Ptx)
                                Pt5 = Format(Val(Pt5), "########0.00")
                                ' These totals go to the destination header, found by the new
                                ' number, through Con. Roundedoff holds Pt5 and Gross holds the
                                ' rounded net.
                                Con.Execute("UPDATE " & SNOS & " SET " & SNOS & ".noitem = " & PNT.ToString.Trim & ", " & SNOS & ".Total = " & pl.ToString.Trim & ", " & SNOS & ".ProdwiseTax = " & pm.ToString.Trim & ", " & SNOS & ".Prodwisediscount = " & Ptd.ToString.Trim & ", " & SNOS & ".Paid = " & 0 & ", " & SNOS & ".Cashdiscounton = " & 0 & ", " & SNOS & ".Cashdiscountper = " & 0 & ", " & SNOS & ".Cashdiscount = " & 0 & ", " & SNOS & ".Frieght = " & 0 & ", " & SNOS & ".Roundedoff = " & Pt5.ToString.Trim & ", " & SNOS & ".Gross = " & Ptr.ToString.Trim & " Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & NInvno.Trim & "'")
                            End If
                            If Not rsTmp Is Nothing Then rsTmp.Close()
                        End If
                        ' With P_Ret, return lines whose Creditno is the old number are copied
                        ' under the new number. In tax-plan mode only lines whose trimmed Taxtype
                        ' is in P_TaxPlan are copied. Their products and tax plans are exported
                        ' afterwards, as for the sale lines.
                        If P_Ret = True Then
                            If P_Rtx > 0 Then
                                sSrcRetT = "select * from " & TMIMIid & " Where Ltrim(Rtrim(Creditno)) = '" & SInvno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")"
                                rsSrc.Open(sSrcRetT, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstRetT = "select * from " & TMIMIid & " Where Ltrim(Rtrim(Creditno)) = '" & NInvno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")"
                                rsDest.Open(sDstRetT, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                                ' The same return lines are read again from the source join, and
                                ' each product (Pno1) and tax plan (Taxtype) is exported.
                                sRetItemT = "Select Distinct " & TMIMIid & ".Pno1 As Pno1," & TMIMIid & ".Taxtype As Taxtype From " & SNOS & " INNER JOIN " & TMIMIid & " On " & SNOS & ".Invno = " & TMIMIid & ".Creditno Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & SInvno.Trim & "' And Ltrim(Rtrim(" & TMIMIid & ".Taxtype)) In (" & P_TaxPlan & ")"
                                rsTmp.Open(sRetItemT, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                sSrcRet = "select * from " & TMIMIid & " Where Ltrim(Rtrim(Creditno)) = '" & SInvno.Trim & "'"
                                rsSrc.Open(sSrcRet, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                sDstRet = "select * from " & TMIMIid & " Where Ltrim(Rtrim(Creditno)) = '" & NInvno.Trim & "'"
                                rsDest.Open(sDstRet, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsSrc.RecordCount > 0 Then
                                    Prq = rsDest.RecordCount
                                    Do While rsSrc.EOF = False
                                        If Prq = 0 Then
                                            rsDest.AddNew()
                                        End If
                                        rsDest.Fields(0).Value = NInvno
                                        If Prq > 0 Then
                                            rsDest.Update()
                                        End If
                                        rsDest.Fields(0).Value = rsSrc.Fields(0).Value
                                        For Pfd = 1 To rsSrc.Fields.Count - 1
                                            rsDest.Fields(Pfd).Value = rsSrc.Fields(Pfd).Value
                                        Next Pfd
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        If Prq = 0 Then
                                            rsDest.Update()
                                        Else
                                            rsDest.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        End If
                                        rsSrc.MoveNext()
                                    Loop
                                End If
                                If Not rsDest Is Nothing Then rsDest.Close()
                                If Not rsSrc Is Nothing Then rsSrc.Close()
                                sRetItem = "Select " & TMIMIid & ".* From " & SNOS & " INNER JOIN " & TMIMIid & " On " & SNOS & ".Invno = " & TMIMIid & ".Creditno Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & SInvno.Trim & "'"
                                rsTmp.Open(sRetItem, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                            ' A product code whose Val is zero or less, or a blank tax plan, is
                            ' skipped, just as for sale lines.
                            P3g = rsTmp.RecordCount
                            If P3g > 0 Then
                                Do While rsTmp.EOF = False
                                    P33 = rsTmp.Fields("Pno1").Value
                                    PTax = rsTmp.Fields("Taxtype").Value
                                    If Val(P33) > 0 Then
                                        Sk_CheckExportProduct(P33, P_Db, P_Db1, Con, con1, P_Tdb)
                                    End If
                                    If PTax.Trim <> "" Then
                                        Sk_CheckExportTaxPlan(PTax, P_Db, P_Db1, Con, con1, P_Tdb)
                                    End If
                                    rsTmp.MoveNext()
                                Loop
                            End If
                            If Not rsTmp Is Nothing Then rsTmp.Close()
                            ' Return stock is read from the source return lines on con1 by the old
                            ' number. Quantity plus free quantity is summed per product, batch and
                            ' Status.
                            If P_Rtx > 0 Then
                                sRetQtyT = "Select " & TMIMIid & ".Pno1 As Pno1 ," & TMIMIid & ".Batchno As Batchno," & TMIMIid & ".Status As Status,Sum(" & TMIMIid & ".Quantity + " & TMIMIid & ".quantityfree) As Qty From " & TMIMIid & " Where Ltrim(Rtrim(" & TMIMIid & ".Creditno)) = '" & SInvno.Trim & "' And Ltrim(Rtrim(" & TMIMIid & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & TMIMIid & ".Pno1," & TMIMIid & ".Batchno," & TMIMIid & ".Status"
                                rsTmp.Open(sRetQtyT, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                sRetQty = "Select " & TMIMIid & ".Pno1 As Pno1 ," & TMIMIid & ".Batchno As Batchno," & TMIMIid & ".Status As Status,Sum(" & TMIMIid & ".Quantity + " & TMIMIid & ".quantityfree) As Qty From " & TMIMIid & " Where Ltrim(Rtrim(" & TMIMIid & ".Creditno)) = '" & SInvno.Trim & "' Group By " & TMIMIid & ".Pno1," & TMIMIid & ".Batchno," & TMIMIid & ".Status"
                                rsTmp.Open(sRetQty, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                            Prn = rsTmp.RecordCount
                            If Prn > 0 Then
                                Do While rsTmp.EOF = False
                                    If IsDBNull(rsTmp.Fields("Pno1").Value) = False Then
                                        If rsTmp.Fields("Pno1").Value.ToString <> "" Then
                                            Pid = rsTmp.Fields("Pno1").Value
                                        Else
                                            Pid = 0
                                        End If
                                    End If
                                    If IsDBNull(rsTmp.Fields("Batchno").Value) = False Then
                                        If rsTmp.Fields("Batchno").Value.ToString <> "" Then
                                            PBatch = rsTmp.Fields("Batchno").Value
                                        Else
                                            PBatch = ""
                                        End If
                                    Else
                                        PBatch = ""
                                    End If
                                    If IsDBNull(rsTmp.Fields("Qty").Value) = False Then
                                        If rsTmp.Fields("Qty").Value.ToString <> "" Then
                                            Pr3 = rsTmp.Fields("Qty").Value
                                        Else
                                            Pr3 = 0
                                        End If
                                    Else
                                        Pr3 = 0
                                    End If
                                    If IsDBNull(rsTmp.Fields("Status").Value) = False Then
                                        If rsTmp.Fields("Status").Value.ToString <> "" Then
                                            PStat = rsTmp.Fields("Status").Value
                                        Else
                                            PStat = ""
                                        End If
                                    Else
                                        PStat = ""
                                    End If
                                    ' Returns with Status "F" add their quantity back to P_Db
                                    ' stock. For example, 3 returned plus 1 free add 4, and a
                                    ' missing stock row is inserted into P_Tdb with +4. Other
                                    ' statuses change no quantity. The update there assigns
                                    ' Quantity to itself only to detect whether a stock row
                                    ' exists, and a missing row is inserted with quantity 0.
                                    If PStat = "F" Then
                                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Pr3) & " ) Where Val(Stock.Pno1) = '" & Pid & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & PBatch.Trim & "'")
                                        Pstk = P_Db.RecordsAffected
                                        If Val(Pstk) = 0 Then
                                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Pr3) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pid & "' And Ltrim(Rtrim(Batchno)) = '" & PBatch.Trim & "'")
                                        End If
                                    Else
                                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Pid & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & PBatch.Trim & "'")
                                        Pstk = P_Db.RecordsAffected
                                        If Val(Pstk) = 0 Then
                                            Pr3 = 0
                                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Pr3) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pid & "' And Ltrim(Rtrim(Batchno)) = '" & PBatch.Trim & "'")
                                        End If
                                    End If
                                    rsTmp.MoveNext()
                                Loop
                            End If
                            If Not rsTmp Is Nothing Then rsTmp.Close()
                            ' In tax-plan mode the return totals come from the source return lines
                            ' (old number, tax plans kept): count, quantity × rate1, taxamount and
                            ' discount. In full-copy mode these header fields keep the values
                            ' copied from the source.
                            If P_Rtx > 0 Then
                                rsTmp.Open("SELECT Count(" & TMIMIid & ".pno1) AS Nitem, Sum(" & TMIMIid & ".quantity * " & TMIMIid & ".rate1) AS Total, Sum(" & TMIMIid & ".taxamount) AS Tax, Sum(" & TMIMIid & ".discount) AS Dis FROM " & TMIMIid & " Where Ltrim(Rtrim(" & TMIMIid & ".Creditno)) = '" & SInvno.Trim & "' And Ltrim(Rtrim(" & TMIMIid & ".Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                                PNI = rsTmp.RecordCount
                                If PNI > 0 Then
                                    If IsDBNull(rsTmp.Fields("Nitem").Value) = False Then
                                        If rsTmp.Fields("Nitem").Value.ToString <> "" Then
                                            PNC = rsTmp.Fields("Nitem").Value
                                        Else
                                            PNC = 0
                                        End If
                                    Else
                                        PNC = 0
                                    End If
                                    If IsDBNull(rsTmp.Fields("Total").Value) = False Then
                                        If rsTmp.Fields("Total").Value.ToString <> "" Then
                                            Pt4 = Format(Val(rsTmp.Fields("Total").Value.ToString), "########0.00")
                                        Else
                                            Pt4 = 0
                                        End If
                                    Else
                                        Pt4 = 0
                                    End If
                                    If IsDBNull(rsTmp.Fields("Tax").Value) = False Then
                                        If rsTmp.Fields("Tax").Value.ToString <> "" Then
                                            Pt3 = Format(Val(rsTmp.Fields("Tax").Value.ToString), "########0.00")
                                        Else
                                            Pt3 = 0
                                        End If
                                    Else
                                        Pt3 = 0
                                    End If
                                    If IsDBNull(rsTmp.Fields("Dis").Value) = False Then
                                        If rsTmp.Fields("Dis").Value.ToString <> "" Then
                                            Pt2 = Format(Val(rsTmp.Fields("Dis").Value.ToString), "########0.00")
                                        Else
                                            Pt2 = 0
                                        End If
                                    Else
                                        Pt2 = 0
                                    End If
                                    ' The return net is rounded to the nearer whole number, the
                                    ' same way as the sale net. Pt0 is its round-off, and P3, its
                                    ' negated rounded value, is stored in frieght.
                                    Pt1 = Val(Pt4) + Val(Pt3) - Val(Pt2)
                                    Pt = Fix(Val(Pt1))
                                    Pt = Pt + 0.5
                                    If Val(Pt) > Val(Pt1) Then
                                        Pt = Pt - 0.5
                                    ElseIf Val(Pt) < Val(Pt1) Then
                                        Pt = Pt + 0.5
                                    End If
                                    Pt0 = Val(Pt) - Val(Pt1)
                                    Pt0 = Format(Val(Pt0), "########0.00")
                                    P3 = 0 - Val(Pt)
                                    ' The sale gross is recomputed net of returns, using pl, pm
                                    ' and Ptd from the sale totals computed above for this
                                    ' invoice. Sale 1000 + 50 - 20 = 1030 and returns 100 + 5 -
                                    ' 1.60 = 103.40 give Cgross 103, Croundedoff -0.40 and frieght
                                    ' -103. Then 1030 - 103 = 927 gives gross 927 with roundedoff
                                    ' 0.
                                    Ptx = Val(pl) + Val(pm) - Val(Ptd) - Val(Pt)
                                    Ptr = Fix(Val(Ptx))
                                    Ptr = Ptr + 0.5
                                    If Val(Ptr) > Val(Ptx) Then
                                        Ptr = Ptr - 0.5
                                    ElseIf Val(Ptr) < Val(Ptx) Then
                                        Ptr = Ptr + 0.5
                                    End If
                                    Pt5 = Val(Ptr) - Val(Ptx)
                                    Pt5 = Format(Val(Pt5), "########0.00")
                                    ' Both branches write the same credit and gross fields to the
                                    ' header in P_Db, found by the new number.
                                    If P_Name = "TRANSFEROUT" Then
                                        P_Db.Execute("UPDATE " & SNOS & " SET " & SNOS & ".Cnoofitem = " & Val(PNC) & ", " & SNOS & ".Camount =" & Val(Pt4) & ", " & SNOS & ".Cprodtax = " & Val(Pt3) & ", " & SNOS & ".Cproddiscount = " & Val(Pt2) & ", " & SNOS & ".frieght = " & Val(P3) & ", " & SNOS & ".Croundedoff = " & Val(Pt0) & ", " & SNOS & ".Cgross = " & Val(Pt) & ", " & SNOS & ".roundedoff = " & Val(Pt5) & ", " & SNOS & ".gross = " & Val(Ptr) & " Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & NInvno.Trim & "'")
                                    Else
                                        P_Db.Execute("UPDATE " & SNOS & " SET " & SNOS & ".Cnoofitem = " & Val(PNC) & ", " & SNOS & ".Camount =" & Val(Pt4) & ", " & SNOS & ".Cprodtax = " & Val(Pt3) & ", " & SNOS & ".Cproddiscount = " & Val(Pt2) & ", " & SNOS & ".frieght = " & Val(P3) & ", " & SNOS & ".Croundedoff = " & Val(Pt0) & ", " & SNOS & ".Cgross = " & Val(Pt) & ", " & SNOS & ".roundedoff = " & Val(Pt5) & ", " & SNOS & ".gross = " & Val(Ptr) & " Where Ltrim(Rtrim(" & SNOS & ".Invno)) = '" & NInvno.Trim & "'")
                                    End If
                                End If
                                If Not rsTmp Is Nothing Then rsTmp.Close()
                            End If
                        End If
                        ' Pcnt, the return value, counts each invoice that passed the free-number
                        ' check, even if later steps failed under Resume Next.
                        Pcnt = Pcnt + 1
                    End If
                    PMsg = P_Name.ToString.ToUpper & " : " & rsInv.Fields("Invno").Value
                    ' When PDel is positive, every invoice imported in this run is undone and the
                    ' function exits. Stock is restored for all numbers in PInvList: sale
                    ' quantities are added back and, with P_Ret, return quantities are taken off.
                    ' Then the headers, lines, adjustments of the PTP types, returns and side
                    ' tables carrying those numbers are deleted.
                    If Val(PDel) > 0 Then
                        If PInvList.Trim <> "" Then
                            ' The stock join matches on pno1 and batchno without trimming. Lines
                            ' and stock rows must therefore carry identical values to be restored.
                            P_Db.Execute("UPDATE (" & SNOS & " INNER JOIN " & TMIId & " ON " & SNOS & ".Invno = " & TMIId & ".Invno) INNER JOIN stock ON (" & TMIId & ".batchno = stock.batchno) AND (" & TMIId & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & TMIId & ".Quantity + " & TMIId & ".freequantity + " & TMIId & ".repqty) Where " & SNOS & ".Invno In (" & PInvList & ")")
                            If P_Ret Then
                                P_Db.Execute("UPDATE (" & SNOS & " INNER JOIN " & TMIMIid & " ON " & SNOS & ".Invno = " & TMIMIid & ".creditno) INNER JOIN stock ON (" & TMIMIid & ".batchno = stock.batchno) AND (" & TMIMIid & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & TMIMIid & ".quantity - " & TMIMIid & ".quantityfree) Where " & SNOS & ".Invno In (" & PInvList & ")")
                            End If
                            ' Deletes run after the stock restores, because the restores find
                            ' their lines through the headers and lines removed here.
                            P_Db.Execute("Delete * From " & SNOS & " Where Ltrim(Rtrim(Invno)) In (" & PInvList & ")")
                            P_Db.Execute("Delete * From " & TMIId & " Where Ltrim(Rtrim(Invno)) In (" & PInvList & ")")
                            If P_Adj Then
                                P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & PInvList & ") And Val(Type) In (" & PTP & ")")
                            End If
                            If P_Ret Then
                                P_Db.Execute("Delete * From " & TMIMIid & " Where Ltrim(Rtrim(Creditno)) In (" & PInvList & ")")
                            End If
                            If P_Name = "SALE" Then
                                If SdataChk.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SdataTbl & " Where Ltrim(Rtrim(Sno)) In (" & PInvList & ") And Stype = 'SALE'")
                                End If
                                If SizeChk.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SizeTbl & " Where Ltrim(Rtrim(rno)) In (" & PInvList & ") And recordof = 'SALE'")
                                End If
                                If FooterChk.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & FooterTbl & " Where Ltrim(Rtrim(mno)) In (" & PInvList & ") And Type = 'SALE'")
                                End If
                                ' Collection rows are deleted through P_Db1, while the other side
                                ' tables are deleted through P_Db.
                                If RsColChk.Trim <> "" Then
                                    P_Db1.Execute("Delete * From " & RsColTbl & " Where Ltrim(Rtrim(Invno)) In (" & PInvList & ") And Invtype = 'SALE'")
                                End If
                            ElseIf P_Name = "TRANSFEROUT" Then
                                If SdataChk.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SdataTbl & " Where Ltrim(Rtrim(Sno)) In (" & PInvList & ") And Stype = 'TOUT'")
                                End If
                                If SizeChk.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SizeTbl & " Where Ltrim(Rtrim(rno)) In (" & PInvList & ") And recordof = 'TOUT'")
                                End If
                                If FooterChk.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & FooterTbl & " Where Ltrim(Rtrim(mno)) In (" & PInvList & ") And Type = 'TOUT'")
                                End If
                                If RsColChk.Trim <> "" Then
                                    P_Db1.Execute("Delete * From " & RsColTbl & " Where Ltrim(Rtrim(Invno)) In (" & PInvList & ") And Invtype = 'TOUT'")
                                End If
                            End If
                        End If
                        ' On the rollback path rsInv is closed and the XXX entry for the current
                        ' new number is removed. The function then leaves without setting its
                        ' return value.
                        If Not rsInv Is Nothing Then rsInv.Close()
                        P_Db.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & NInvno.ToUpper & "'")
                        Exit Function
                    End If
                End If
                ' A key is appended on every pass, for picked and unpicked candidates alike. It is
                ' built from whatever NInvno holds at that moment.
                If PInvSnos = "" Then
                    PInvSnos = "'" & P_Name.ToUpper & NInvno.ToUpper & "'"
                Else
                    PInvSnos = PInvSnos & ",'" & P_Name.ToUpper & NInvno.ToUpper & "'"
                End If
                ' The cursor moves before the status update, but SInvno still holds the number
                ' read at the top of this pass, so the row just handled is the one marked.
                rsInv.MoveNext()

                'InvnoList status update
                Dim sSetString As String = String.Empty
                ' A separate ADO connection built from ADOStrcnn3 is opened and closed once per
                ' candidate. SALE sets usingstatus = 1 for the old number in invnoList and
                ' TRANSFEROUT does so in transferoutinvnoList. PACKING updates neither. This runs
                ' for every listed invoice, whether picked or not.
                Dim scon As New ADODB.Connection
                scon.ConnectionString = ADOStrcnn3
                scon.Open()
                If P_Name.ToUpper = "SALE" Then
                    sSetString = "update invnoList set usingstatus=1 where invno='" & SInvno & "'"
                    scon.Execute(sSetString)
                ElseIf P_Name.ToUpper = "TRANSFEROUT" Then
                    sSetString = "update transferoutinvnoList set usingstatus=1 where invno='" & SInvno & "'"
                    scon.Execute(sSetString)
                End If
                scon.Close()
            Loop

            ' A single delete clears the XXX rows whose upper-cased sno appears among the gathered
            ' keys.
            P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & PInvSnos & ")")
        End If
        ' On a normal exit rsInv is closed here, while the rollback path closes it itself before
        ' leaving.
        If Not rsInv Is Nothing Then rsInv.Close()
        ' The count of copied invoices is returned. It is 0 when no candidate matched or none
        ' passed the free-number check.
        JK_ImportSaleToutNewBySelectedSno = Pcnt
        Exit Function
Err1:
        Resume Next
    End Function
End Module
