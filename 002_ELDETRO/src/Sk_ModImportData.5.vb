' Copies sale, transfer-out or packing bills for a date range from a source database into a
' destination, giving each bill a new number there. One function drives the whole job. It reads
' matching bill masters from con1, asks for the next number on Con, and skips the copy if P_Db
' already holds that number. Otherwise it copies the master row and its detail lines, plus
' adjustment, size, footer, collection and return rows where flags and table checks allow. Stock
' in P_Db is then lowered for sold lines and raised for returns marked F, and under the tax filter
' the bill totals are rebuilt. After each bill the source number is marked as used, and the
' collected XXX rows are deleted once the loop ends.
Imports ADODB
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Partial Module Sk_ModImportData


    ''' <summary>
    ''' P_Name picks the table family: SALE, TRANSFEROUT or PACKING. Any other value leaves every
    ''' table name blank. con1 is read as the source and Con is written as the destination. The
    ''' existence probe and stock changes run through P_Db, and some stock inserts run through
    ''' P_Db1. P_Rtx above zero turns on the tax-plan filter and the rebuilding of totals. P_TaxPlan
    ''' and P_Salesman are placed raw inside In (...) lists, so they must already be comma-separated
    ''' SQL literals, e.g. '5','12'. p_Dt1 and p_Dt2 go inside #...# date literals. The function
    ''' returns how many bills were copied.
    ''' </summary>
    Public Function JK_ImportSaleToutNEW(ByVal P_Name As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByVal P_StockFld As String, ByRef P_Ret As Boolean, ByVal P_Rtx As String, ByVal P_TaxPlan As String, Optional ByVal P_SaleStartNo As String = "", Optional ByVal P_Salesman As String = "", Optional ByVal P_STx As String = "", Optional ByRef P_Cancel As Boolean = False) As Object
        ' From here on, any statement that fails is skipped and execution goes on with the next
        ' one. No error reaches the caller, so a bill can be left partly copied, with some of its
        ' tables written and others not, and nothing signals it.
        On Error Resume Next
        Dim v_CNT1 As Integer
        Dim v_ImportCnt As Integer
        Dim EV_CProdTax As Double
        Dim EV_CRoundedOff As Double
        Dim EV_CGross As Double
        Dim EV_CTotal As Double
        Dim EV_CProdDis As Double
        Dim EV_CTax As Double
        Dim EV_CAmount As Double
        Dim EV_CNoOfItem As Integer
        Dim EV_Status As String
        Dim EV_RoundedOff As Double
        Dim EV_Gross As Double
        Dim EV_Total1 As Double
        Dim EV_Dis As Double
        Dim EV_Tax As Double
        Dim EV_Total As Double
        Dim EV_NoOfItem As Integer
        Dim NoPP As Integer
        Dim ST_StockCVal As Object
        Dim Qty1 As Double
        Dim Bno1 As String
        Dim Cnt1 As Object
        Dim CntStock As Integer
        Dim Temp As String
        Dim Counter As Integer
        Dim CntVTRN As Integer
        Dim TaxPlan1 As Object
        Dim Product1 As Integer
        Dim NoOfStockT As Integer
        Dim Party1 As Integer
        Dim Update_P_Db As Integer
        Dim v_OldInvno As String
        Dim dptstr As String
        Dim NoOfToken As Integer
        Dim Vouchersizelimit As Object
        Dim rscdtlerr As String
        Dim rscdtl As String
        Dim SizeAllowederr As String
        Dim SizeAllowed As String
        Dim sizedatadetailserr As String
        Dim sizedatadetails As String
        Dim footdatadetailserr As String
        Dim footdatadetails As String
        Dim PTRetDeterr As String
        Dim Saledetailerr As String
        Dim Saleserr As String
        Dim v_BillTypeStr As String
        Dim PTRetMas As String
        Dim PTRetDet As String
        Dim v_Min As Integer
        Dim rsBill As ADODB.Recordset
        Dim rsBill1 As ADODB.Recordset
        Dim v_strLastBillValue As String
        Dim SalesFilePath As String
        Dim rsTrVal As New ADODB.Recordset
        Dim rsPrd As New ADODB.Recordset
        Dim rsSal As New ADODB.Recordset
        Dim rsExcVal As New ADODB.Recordset
        Dim SrvStr As String
        Dim v_LastBill As Integer
        Dim v_CNT As Integer
        Dim DelStr As String
        Dim ssql As String
        Dim cnxxUpd As String
        Dim strsql As String
        Dim cnList As ADODB.Connection
        Dim v_OldInvSql As String
        Dim v_NewInvSql As String

        '###################################
        'Setting Null value for variable(To Avoid Possible Problem)
        '##################################
        If P_Name Is Nothing Then P_Name = ""
        ' These parameters are joined into SQL text, and some of them get .Trim, .ToString or
        ' .ToUpper below. Nothing is therefore turned into an empty string before any of that
        ' runs.
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_SaleStartNo Is Nothing Then P_SaleStartNo = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""

        '###################################
        'Main Process
        '###################################
        If P_SaleStartNo = "NoSelection" Then
            ' The value NoSelection means no fixed series was chosen. In that case (v_Min = 1),
            ' each bill's series prefix is cut from its own source number inside the loop. Any
            ' other P_SaleStartNo, including an empty one, is passed on unchanged as the prefix
            ' for every bill.
            v_Min = 1
        Else
            v_Min = 0
        End If
        If P_Name = "SALE" Then
            ' SalesFilePath names the bill master and PTRetDet its detail lines. PTRetMas holds
            ' the return lines, which are linked back to a bill through Creditno. v_BillTypeStr
            ' lists the Adjustvalue Type codes for this bill kind, used when adjustment rows are
            ' cleared.
            SalesFilePath = "Sale"
            PTRetDet = "Saledetail"
            PTRetMas = "Salesreturndetail"
            v_BillTypeStr = "'1','11'"
        End If

        If P_Name = "TRANSFEROUT" Then
            ' Transfer-out uses its own master, detail and return tables, with its own Type codes
            ' for adjustments.
            SalesFilePath = "TransferOut"
            PTRetDet = "TransferOutdetail"
            PTRetMas = "Toutreturndetail"
            v_BillTypeStr = "'31','32'"
        End If

        If P_Name = "PACKING" Then
            ' Packing never copies adjustment rows. P_Adj is forced to False here, and because
            ' P_Adj is passed ByRef, the caller's variable changes as well. No bill-type list is
            ' set for packing.
            SalesFilePath = "Pack"
            PTRetDet = "Packdetail"
            PTRetMas = "Packreturndetail"
            P_Adj = False
        End If
        ' Sk_TablesSameField is given the same table name for both connections. For the four
        ' optional tables below, only a non-blank result lets that table be copied. The results
        ' for the master, detail and return tables do not gate any step below.
        Saleserr = SK_ModExportData.Sk_TablesSameField(SalesFilePath, SalesFilePath, Con, con1, "")
        Saledetailerr = SK_ModExportData.Sk_TablesSameField(PTRetDet, PTRetDet, Con, con1, "")
        PTRetDeterr = SK_ModExportData.Sk_TablesSameField(PTRetMas, PTRetMas, Con, con1, "")

        ' The footer, size-detail, size-allowed and collection tables are only checked for sale
        ' and transfer-out. Their copy blocks further down sit under the same P_Name tests, so
        ' packing never touches them.
        If P_Name = "SALE" Or P_Name = "TRANSFEROUT" Then
            footdatadetails = "Footerdetail"
            footdatadetailserr = SK_ModExportData.Sk_TablesSameField(footdatadetails, footdatadetails, Con, con1, "")

            sizedatadetails = "Sdatadetail"
            sizedatadetailserr = SK_ModExportData.Sk_TablesSameField(sizedatadetails, sizedatadetails, Con, con1, "")

            SizeAllowed = "Sizedata"
            SizeAllowederr = SK_ModExportData.Sk_TablesSameField(SizeAllowed, SizeAllowed, Con, con1, "")

            rscdtl = "RsCollectionDetail"
            rscdtlerr = SK_ModExportData.Sk_TablesSameField(rscdtl, rscdtl, Con, con1, "")

        End If

        ' A salesman filter is applied only when P_STx is numerically above zero and P_Salesman is
        ' not blank. Every variant joins master to detail and keeps bills with at least one line
        ' whose trimmed Taxper is in P_TaxPlan. Distinct collapses a bill with several such lines
        ' to a single row.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            ' P_Rtx is a string, and it is converted to a number each time it is compared with
            ' zero. Text that is not numeric makes the comparison fail, and that failure is
            ' skipped.
            If P_Rtx > 0 Then
                ' With P_Rtx above zero, only Invno, Pcode and Invdate are fetched for each bill.
                ' The full master row is read again by number when the bill is copied.
                ssql = ("Select Distinct " & SalesFilePath & ".Invno As Invno," & SalesFilePath & ".Pcode As Pcode ," & SalesFilePath & ".Invdate as Invdate " & _
                " From " & SalesFilePath & " INNER JOIN " & PTRetDet & " On " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno Where " & SalesFilePath & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ") And " & SalesFilePath & ".Salespersonno In (" & P_Salesman & ")")
                ' The static cursor gives a filled-in RecordCount and a stable snapshot, so later
                ' writes to the destination do not disturb the loop over source bills.
                rsSal.Open(ssql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                ' Without the tax filter, every master column is selected. This salesman variant
                ' has no Order By, so bills arrive in whatever order the source returns them, and
                ' new numbers follow that order.
                ssql = "Select Distinct " & SalesFilePath & ".* From " & SalesFilePath & " INNER JOIN " & PTRetDet & " On " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ") And " & SalesFilePath & ".Salespersonno In (" & P_Salesman & ")"
                rsSal.Open(ssql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        Else
            If P_Rtx > 0 Then
                ' With no salesman filter, bills are ordered by Invdate. New numbers are therefore
                ' handed out in date order, and the earliest bill gets the first free number.
                ssql = ("Select Distinct " & SalesFilePath & ".Invno As Invno, " & SalesFilePath & ".Pcode As Pcode ," & SalesFilePath & ".Invdate as Invdate " & _
                " From " & SalesFilePath & " INNER JOIN " & PTRetDet & " On " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno Where " & SalesFilePath & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ") order by invdate ")
                rsSal.Open(ssql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                ' The same date ordering applies when full master rows are selected without the
                ' tax filter.
                ssql = "Select Distinct " & SalesFilePath & ".* From " & SalesFilePath & " INNER JOIN " & PTRetDet & " On " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ") order by invdate "
                rsSal.Open(ssql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        End If
        ' Vouchersizelimit comes from the billseriessize parameter and drives the numbering. Above
        ' 1, a number is a prefix of Vouchersizelimit - 1 characters followed by digits. At 1 or
        ' below, plain numbers with no prefix are requested.
        Vouchersizelimit = KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0)
        NoOfToken = rsSal.RecordCount
        If NoOfToken > 0 Then
            v_LastBill = NoOfToken + 2
        End If
        v_CNT = 1
        dptstr = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        DelStr = ""
        ' Each pass handles one source bill. The new number is worked out first. If the
        ' destination already holds that number, the whole copy is skipped, but the number still
        ' goes into DelStr and the source number is still marked as used.
        Do While Not rsSal.EOF
            '*****************Get a Empty Bill No in Sale Master table
            If Vouchersizelimit > 1 Then
                If v_Min = 1 Then
                    ' The prefix is cut from the source number. For example, with Vouchersizelimit
                    ' 3 and source number AB125, the prefix becomes AB, so the copied bill stays
                    ' in the same series.
                    P_SaleStartNo = (Mid(rsSal.Fields("invno").Value, 1, Vouchersizelimit - 1))
                End If

                ' SK_NewMultiSeriesNo is asked for the next Invno of SalesFilePath on the
                ' destination connection Con, within the given prefix, with Invdate named as the
                ' date column.
                v_strLastBillValue = SK_NewMultiSeriesNo(P_SaleStartNo, "Invno", SalesFilePath, Con, "", "Invdate", 0)
            Else
                v_strLastBillValue = SK_NewMultiSeriesNo("", "Invno", SalesFilePath, Con, "", "Invdate", 0)
            End If
            ' An empty answer falls back to plain 1, with no prefix even when series numbering is
            ' on.
            If v_strLastBillValue.ToString() = "" Then
                v_strLastBillValue = "1"
            End If
            ' Single quotes are doubled once here. Both numbers can then sit inside quoted SQL
            ' literals in every query below without further escaping.
            v_NewInvSql = Replace(v_strLastBillValue.Trim, "'", "''")

            ' The source number is read after the new one is chosen. From here on it is used only
            ' to look up source rows and to mark the number as used.
            v_OldInvno = rsSal.Fields("Invno").Value
            v_OldInvSql = Replace(v_OldInvno.Trim, "'", "''")

            ' This update changes no data. It runs only so that RecordsAffected tells whether a
            ' master row with the new number already exists in P_Db, matched after trimming. A
            ' count of 0 means the number is free and the bill is copied.
            P_Db.Execute("Update " & SalesFilePath & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "'")
            Update_P_Db = P_Db.RecordsAffected

            If Update_P_Db = 0 Then
                ' Party checks run before any bill row is written. The customer code (Pcode) and
                ' the salesperson code each go through Sk_CheckExportParty, and codes of zero or
                ' below are skipped.
                Party1 = rsSal.Fields("Pcode").Value

                'Party Code check and insert in distination party if not exists
                If Val(Party1) > 0 Then
                    Call SK_ModExportData.Sk_CheckExportParty(Party1, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                Party1 = rsSal.Fields("Salespersonno").Value
                If Val(Party1) > 0 Then
                    Call SK_ModExportData.Sk_CheckExportParty(Party1, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' Every product and tax plan on the bill's detail lines is passed to the export
                ' checks before the lines themselves are copied. Under the tax filter, only lines
                ' whose trimmed Taxper is in P_TaxPlan are looked at.
                If P_Rtx > 0 Then

                    rsPrd.Open("Select " & PTRetDet & ".Pno1 As Pno1," & PTRetDet & ".Taxper As Taxper From " & SalesFilePath & " INNER JOIN " & PTRetDet & " On " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & v_OldInvSql & "' And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    rsPrd.Open("Select " & PTRetDet & ".* From " & SalesFilePath & " INNER JOIN " & PTRetDet & " On " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                End If

                NoOfStockT = rsPrd.RecordCount
                If NoOfStockT > 0 Then
                    Do While Not rsPrd.EOF
                        Product1 = rsPrd.Fields("Pno1").Value
                        TaxPlan1 = rsPrd.Fields("Taxper").Value
                        ' A product code of zero or below is not checked, and a blank tax plan is
                        ' not passed on. The remaining lines are still walked.
                        If Val(Product1) > 0 Then
                            Call SK_ModExportData.Sk_CheckExportProduct(Product1, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If

                        If TaxPlan1.ToString.Trim <> "" Then
                            Call SK_ModExportData.Sk_CheckExportTaxPlan(TaxPlan1, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        rsPrd.MoveNext()
                    Loop
                End If
                If Not rsPrd Is Nothing Then
                    rsPrd.Close()
                End If
                ' New recordset objects are made for each bill. Every copy block below opens them
                ' on a fresh query, and they are closed again before the next block reuses them.
                rsBill1 = New ADODB.Recordset
                rsBill = New ADODB.Recordset

                ' On the tax-filtered path, the master row and only the matching detail lines are
                ' copied. On the other path, all lines are copied, plus the adjustment rows when
                ' P_Adj is set.
                If P_Rtx > 0 Then
                    rsBill1.Open("select * from " & SalesFilePath & " Where Ltrim(Rtrim(Invno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    ' The destination side is opened on the new number with pessimistic locking.
                    ' Its row count, CntVTRN, decides between adding a row (0) and writing into
                    ' the row already there.
                    rsBill.Open("select * from " & SalesFilePath & " Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                    If rsBill1.RecordCount > 0 Then
                        CntVTRN = rsBill.RecordCount
                        If CntVTRN = 0 Then
                            rsBill.AddNew()
                        End If
                        ' Column 0 takes the new number. Columns 1 onward are copied by position,
                        ' so the master table must have the same column order in both databases,
                        ' or values land in the wrong columns.
                        rsBill.Fields(0).Value = v_strLastBillValue
                        If CntVTRN > 0 Then
                            rsBill.Update()
                        End If
                        For Counter = 1 To rsBill1.Fields.Count - 1
                            ' CSNO and SeriesName are rebuilt from the new number instead of being
                            ' copied. For example, new number AB126 with Vouchersizelimit 3 gives
                            ' CSNO = Val("126") = 126 and SeriesName = "AB".
                            If rsBill1.Fields(Counter).Name = "CSNO" Then
                                rsBill.Fields(Counter).Value = Val(Mid(v_strLastBillValue, Vouchersizelimit))
                            ElseIf rsBill1.Fields(Counter).Name = "SeriesName" Then
                                rsBill.Fields(Counter).Value = Mid(v_strLastBillValue, 1, Vouchersizelimit - 1)
                            Else
                                rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                            End If
                        Next
                        ' A newly added row is saved with Update. An existing one is written back
                        ' with UpdateBatch on the current record only.
                        If CntVTRN = 0 Then
                            rsBill.Update()
                        Else
                            rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If
                        If CntVTRN = 0 Then
                            rsBill.Update()
                        Else
                            rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If

                    End If
                    If Not rsBill Is Nothing Then
                        rsBill.Close()
                    End If
                    If Not rsBill1 Is Nothing Then
                        rsBill1.Close()
                    End If

                    ' Detail lines are limited to the chosen tax plans on both sides. Each source
                    ' line is given the new number in column 0, and its other columns are copied
                    ' by position.
                    rsBill1.Open("select * from " & PTRetDet & " Where Ltrim(Rtrim(Invno)) = '" & v_OldInvSql & "' and taxper In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    rsBill.Open("select * from " & PTRetDet & " Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "' and taxper In (" & P_TaxPlan & ")", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If rsBill1.RecordCount > 0 Then
                        CntVTRN = rsBill.RecordCount
                        Do While Not rsBill1.EOF
                            ' With CntVTRN above zero, no row is added. The copied values then go
                            ' into whichever destination row is current.
                            If CntVTRN = 0 Then
                                rsBill.AddNew()
                            End If
                            rsBill.Fields(0).Value = v_strLastBillValue
                            If CntVTRN > 0 Then
                                rsBill.Update()
                            End If
                            For Counter = 1 To rsBill1.Fields.Count - 1
                                rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                            Next
                            If CntVTRN = 0 Then
                                rsBill.Update()
                            Else
                                rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            If CntVTRN = 0 Then
                                rsBill.Update()
                            Else
                                rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            rsBill1.MoveNext()
                        Loop
                    End If
                    If Not rsBill Is Nothing Then
                        rsBill.Close()
                    End If
                    If Not rsBill1 Is Nothing Then
                        rsBill1.Close()
                    End If
                Else
                    ' The unfiltered path copies the master row the same way, including the
                    ' rebuild of CSNO and SeriesName from the new number.
                    rsBill1.Open("select * from " & SalesFilePath & " Where Ltrim(Rtrim(Invno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    rsBill.Open("select * from " & SalesFilePath & " Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If rsBill1.RecordCount > 0 Then
                        CntVTRN = rsBill.RecordCount
                        If CntVTRN = 0 Then
                            rsBill.AddNew()
                        End If
                        rsBill.Fields(0).Value = v_strLastBillValue
                        If CntVTRN > 0 Then
                            rsBill.Update()
                        End If
                        For Counter = 1 To rsBill1.Fields.Count - 1
                            If rsBill1.Fields(Counter).Name = "CSNO" Then
                                rsBill.Fields(Counter).Value = Val(Mid(v_strLastBillValue, Vouchersizelimit))
                            ElseIf rsBill1.Fields(Counter).Name = "SeriesName" Then
                                rsBill.Fields(Counter).Value = Mid(v_strLastBillValue, 1, Vouchersizelimit - 1)
                            Else
                                rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                            End If
                        Next
                        If CntVTRN = 0 Then
                            rsBill.Update()
                        Else
                            rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If
                        If CntVTRN = 0 Then
                            rsBill.Update()
                        Else
                            rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If

                    End If
                    If Not rsBill Is Nothing Then
                        rsBill.Close()
                    End If
                    If Not rsBill1 Is Nothing Then
                        rsBill1.Close()
                    End If

                    ' Here every detail line of the old bill is copied, with no tax-plan
                    ' restriction.
                    rsBill1.Open("select * from " & PTRetDet & " Where Ltrim(Rtrim(Invno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    rsBill.Open("select * from " & PTRetDet & " Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If rsBill1.RecordCount > 0 Then
                        CntVTRN = rsBill.RecordCount
                        Do While Not rsBill1.EOF
                            If CntVTRN = 0 Then
                                rsBill.AddNew()
                            End If
                            rsBill.Fields(0).Value = v_strLastBillValue
                            If CntVTRN > 0 Then
                                rsBill.Update()
                            End If
                            For Counter = 1 To rsBill1.Fields.Count - 1
                                rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                            Next
                            If CntVTRN = 0 Then
                                rsBill.Update()
                            Else
                                rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            If CntVTRN = 0 Then
                                rsBill.Update()
                            Else
                                rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            rsBill1.MoveNext()
                        Loop
                    End If
                    If Not rsBill Is Nothing Then
                        rsBill.Close()
                    End If
                    If Not rsBill1 Is Nothing Then
                        rsBill1.Close()
                    End If

                    ' Adjustment rows are linked to a bill through Fromno. They are copied only on
                    ' the unfiltered path and only while P_Adj is set, so never for packing.
                    If P_Adj = True Then
                        rsBill1.Open("select * from Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & v_NewInvSql & "'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If
                End If

                ' The size-detail, size-allowed, footer and collection tables are shared by
                ' several bill kinds and told apart by a type column: SALE here and TOUT for
                ' transfer-out. Each is copied only if its Sk_TablesSameField result was
                ' non-blank.
                If P_Name = "SALE" Then


                    If sizedatadetailserr.Trim <> "" Then
                        ' Size-detail rows are matched on the trimmed Sno and on Stype.
                        rsBill1.Open("select * from " & sizedatadetails & " Where Ltrim(Rtrim(Sno)) = '" & v_OldInvSql & "'And Stype = 'SALE'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & sizedatadetails & " Where Ltrim(Rtrim(Sno)) = '" & v_NewInvSql & "'And Stype = 'SALE'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                ' Column 0 is first set to the new number and then at once to the
                                ' source row's column 0. In these tables the first column
                                ' therefore keeps its source value, and the other columns follow
                                ' by position.
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If


                    If SizeAllowederr.Trim <> "" Then
                        ' Size-allowed rows are matched on the trimmed rno and on recordof, with
                        ' the same copy pattern as above.
                        rsBill1.Open("select * from " & SizeAllowed & " Where Ltrim(Rtrim(rno)) ='" & v_OldInvSql & "'And recordof = 'SALE'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & SizeAllowed & " Where Ltrim(Rtrim(rno)) = '" & v_NewInvSql & "'And recordof = 'SALE'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If

                    If footdatadetailserr.Trim <> "" Then
                        ' Footer rows are matched on the trimmed mno and on Type.
                        rsBill1.Open("select * from " & footdatadetails & " Where Ltrim(Rtrim(mno)) = '" & v_OldInvSql & "'And Type = 'SALE'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & footdatadetails & " Where Ltrim(Rtrim(mno)) = '" & v_NewInvSql & "'And Type = 'SALE'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If


                    If rscdtlerr.Trim <> "" Then
                        ' Collection rows are matched on the trimmed Invno and on Invtype.
                        rsBill1.Open("select * from " & rscdtl & " Where Ltrim(Rtrim(Invno)) = '" & v_OldInvSql & "'And Invtype = 'SALE'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & rscdtl & " Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "'And Invtype = 'SALE'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If
                ElseIf P_Name = "TRANSFEROUT" Then
                    ' Transfer-out copies the same four tables in the same way, with TOUT as the
                    ' type value.
                    If sizedatadetailserr.Trim <> "" Then
                        rsBill1.Open("select * from " & sizedatadetails & " Where Ltrim(Rtrim(Sno)) = '" & v_OldInvSql & "'And Stype = 'TOUT'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & sizedatadetails & " Where Ltrim(Rtrim(Sno)) = '" & v_NewInvSql & "'And Stype = 'TOUT'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If

                    If SizeAllowederr.Trim <> "" Then
                        ' The old number is trimmed and quote-doubled inline here. This produces
                        ' the same text as v_OldInvSql.
                        rsBill1.Open("select * from " & SizeAllowed & " Where Ltrim(Rtrim(rno)) = '" & Replace(LTrim(RTrim(v_OldInvno)), "'", "''") & "' And recordof = 'TOUT'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & SizeAllowed & " Where Ltrim(Rtrim(rno)) = '" & v_NewInvSql & "' And recordof = 'TOUT'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If

                    If footdatadetailserr.Trim <> "" Then
                        rsBill1.Open("select * from " & footdatadetails & " Where Ltrim(Rtrim(mno)) = '" & v_OldInvSql & "' And Type = 'TOUT'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & footdatadetails & " Where Ltrim(Rtrim(mno)) = '" & v_NewInvSql & "' And Type = 'TOUT'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If

                    If rscdtlerr.Trim <> "" Then
                        rsBill1.Open("select * from " & rscdtl & " Where Ltrim(Rtrim(Invno)) = '" & v_OldInvSql & "' And Invtype = 'TOUT'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & rscdtl & " Where Ltrim(Rtrim(Invno)) = '" & v_NewInvSql & "' And Invtype = 'TOUT'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                    End If
                End If


                If Temp = "" Then
                    Temp = "'" & Replace(v_strLastBillValue, "'", "''") & "'"
                Else
                    Temp = Temp & ",'" & Replace(v_strLastBillValue, "'", "''") & "'"
                End If
                ' Stock is reduced per product, batch and godown, with each line counted as
                ' Quantity + freequantity + repqty. Under the tax filter, the sums come from the
                ' source lines within P_TaxPlan. Otherwise they come from the destination lines
                ' just written under the new number.
                If P_Rtx > 0 Then
                    rsPrd.Open("Select " & PTRetDet & ".Pno1 As Pno1 ," & PTRetDet & ".Batchno As Batchno,Sum(" & PTRetDet & ".Quantity + " & PTRetDet & ".freequantity + " & PTRetDet & ".repqty) As Qty," & PTRetDet & ".godownname As godownname From " & PTRetDet & " Where Ltrim(Rtrim(" & PTRetDet & ".Invno)) = '" & v_OldInvSql & "' And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ") Group By " & PTRetDet & ".Pno1 ," & PTRetDet & ".Batchno, " & PTRetDet & ".godownname", con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    rsPrd.Open("Select " & PTRetDet & ".Pno1 As Pno1 ," & PTRetDet & ".Batchno As Batchno,Sum(" & PTRetDet & ".Quantity + " & PTRetDet & ".freequantity + " & PTRetDet & ".repqty) As Qty," & PTRetDet & ".godownname As godownname From " & PTRetDet & " Where Ltrim(Rtrim(" & PTRetDet & ".Invno)) = '" & v_NewInvSql & "' Group By " & PTRetDet & ".Pno1 ," & PTRetDet & ".Batchno, " & PTRetDet & ".godownname", Con, ADODB.CursorTypeEnum.adOpenStatic)
                End If
                NoOfToken = rsPrd.RecordCount
                If NoOfToken > 0 Then
                    CntStock = 0
                    Do While Not rsPrd.EOF
                        ' A null or blank product, batch or quantity falls back to 0, an empty
                        ' batch, or 0. A line with no batch therefore matches Stock rows whose
                        ' trimmed Batchno is empty.
                        If IsDBNull(rsPrd.Fields("Pno1").Value) = False Then
                            If rsPrd.Fields("Pno1").Value.ToString <> "" Then
                                Cnt1 = rsPrd.Fields("Pno1").Value
                            Else
                                Cnt1 = 0
                            End If
                        Else
                            Cnt1 = 0
                        End If
                        If IsDBNull(rsPrd.Fields("Batchno").Value) = False Then
                            If rsPrd.Fields("Batchno").Value.ToString <> "" Then
                                Bno1 = rsPrd.Fields("Batchno").Value
                            Else
                                Bno1 = ""
                            End If
                        Else
                            Bno1 = ""
                        End If
                        If IsDBNull(rsPrd.Fields("Qty").Value) = False Then
                            If rsPrd.Fields("Qty").Value.ToString <> "" Then
                                Qty1 = rsPrd.Fields("Qty").Value
                            Else
                                Qty1 = 0
                            End If
                        Else
                            Qty1 = 0
                        End If

                        ' For example, 10 sold, 2 free and 0 replaced give Qty1 = 12, so a Stock
                        ' row holding 50 for that product and batch drops to 38. Pno1 is compared
                        ' through Val on the Stock side.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty1) & " ) Where Val(Stock.Pno1) = '" & Cnt1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(Bno1.Trim, "'", "''") & "'")

                        ' Godown-level stock is adjusted through
                        ' PmsUtl.asUpdateGodownStockFromInvoice, using the line's godown name,
                        ' product, batch and quantity. The mode 2 and the trailing arguments are
                        ' fixed values.
                        PmsUtl.asUpdateGodownStockFromInvoice(rsPrd.Fields("godownname").Value, Cnt1, Bno1, Qty1, 2, 0, "")

                        ' RecordsAffected is read after the godown call and taken as the row count
                        ' of the Stock update above. Zero means no Stock row matched that product
                        ' and batch.
                        ST_StockCVal = P_Db.RecordsAffected
                        If Val(ST_StockCVal) = 0 Then
                            ' The quantity is negated so that a newly inserted Stock row starts
                            ' below zero by the amount sold, e.g. -12. The insert targets the
                            ' Stock table of the database at path P_Tdb and copies the P_StockFld
                            ' columns from the first matching Stock row.
                            Qty1 = -Val(Qty1)
                            P_Db.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Cnt1 & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(Bno1.Trim, "'", "''") & "'")
                        End If
                        rsPrd.MoveNext()
                    Loop
                End If
                If Not rsPrd Is Nothing Then
                    rsPrd.Close()
                End If
                ' Totals are rebuilt only on the tax-filtered path, where the copied lines can be
                ' a subset of the source bill. They are summed from the destination lines under
                ' the new number, restricted to P_TaxPlan.
                If P_Rtx > 0 Then
                    rsPrd.Open("Select count(" & PTRetDet & ".Pno1) As Nitem ,Sum(" & PTRetDet & ".Quantity * " & PTRetDet & ".rate) As Total,Sum(" & PTRetDet & ".Tax) As Tax,Sum(" & PTRetDet & ".discount) As dis From " & PTRetDet & " Where Ltrim(Rtrim(" & PTRetDet & ".Invno)) = '" & v_NewInvSql & "' And Ltrim(Rtrim(" & PTRetDet & ".Taxper)) In (" & P_TaxPlan & ")", Con, ADODB.CursorTypeEnum.adOpenStatic)
                    NoPP = rsPrd.RecordCount
                    If NoPP > 0 Then
                        ' Each sum is rounded to two decimals through Format and converted back to
                        ' Double. A null or blank sum counts as 0, as does the item count.
                        If IsDBNull(rsPrd.Fields("Nitem").Value) = False Then
                            If rsPrd.Fields("Nitem").Value.ToString <> "" Then
                                EV_NoOfItem = rsPrd.Fields("Nitem").Value
                            Else
                                EV_NoOfItem = 0
                            End If
                        Else
                            EV_NoOfItem = 0
                        End If
                        If IsDBNull(rsPrd.Fields("Total").Value) = False Then
                            If rsPrd.Fields("Total").Value.ToString <> "" Then
                                EV_Total = Format(Val(rsPrd.Fields("Total").Value.ToString), "########0.00")
                            Else
                                EV_Total = 0
                            End If
                        Else
                            EV_Total = 0
                        End If
                        If IsDBNull(rsPrd.Fields("Tax").Value) = False Then
                            If rsPrd.Fields("Tax").Value.ToString <> "" Then
                                EV_Tax = Format(Val(rsPrd.Fields("Tax").Value.ToString), "########0.00")
                            Else
                                EV_Tax = 0
                            End If
                        Else
                            EV_Tax = 0
                        End If
                        If IsDBNull(rsPrd.Fields("Dis").Value) = False Then
                            If rsPrd.Fields("Dis").Value.ToString <> "" Then
                                EV_Dis = Format(Val(rsPrd.Fields("Dis").Value.ToString), "########0.00")
                            Else
                                EV_Dis = 0
                            End If
                        Else
                            EV_Dis = 0
                        End If
                        ' The net before rounding is goods total plus tax minus discount. For
                        ' example, 1200.00 + 60.30 - 26.00 gives 1234.30.
                        EV_Total1 = Val(EV_Total) + Val(EV_Tax) - Val(EV_Dis)
                        ' This rounds to a whole amount. Gross starts at the integer part plus
                        ' 0.5, then moves down or up by 0.5. For example, 1234.30 gives 1234.5,
                        ' which is above, so the result is 1234 with Roundedoff -0.30. 1234.70
                        ' gives 1235 with +0.30. An exact .50 stays at x.5 with Roundedoff 0.
                        EV_Gross = (Fix(Val(EV_Total1)) + 0.5)
                        If Val(EV_Gross) > Val(EV_Total1) Then
                            EV_Gross = EV_Gross - 0.5
                        ElseIf Val(EV_Gross) < Val(EV_Total1) Then
                            EV_Gross = EV_Gross + 0.5
                        End If
                        CntStock = 5

                        ' Roundedoff is the gap between the rounded gross and the net, trimmed to
                        ' two decimals.
                        EV_RoundedOff = Val(EV_Gross) - Val(EV_Total1)
                        EV_RoundedOff = Format(Val(EV_RoundedOff), "########0.00")

                        '****************Gross Value
                        cnxxUpd = ("UPDATE " & SalesFilePath & " SET " & SalesFilePath & ".noitem = " & EV_NoOfItem.ToString.Trim & ", " & SalesFilePath & ".Total = " & EV_Total.ToString.Trim & ", " & SalesFilePath & ".ProdwiseTax = " & EV_Tax.ToString.Trim & ", " & SalesFilePath & ".Prodwisediscount = " & EV_Dis.ToString.Trim & ", " & SalesFilePath & ".Paid = 0, " & SalesFilePath & ".Cashdiscounton = 0, " & SalesFilePath & ".Cashdiscountper = 0, " & SalesFilePath & ".Cashdiscount = 0, " & SalesFilePath & ".Frieght = 0" & _
                        ", " & SalesFilePath & ".Roundedoff = " & EV_RoundedOff.ToString.Trim & ", " & SalesFilePath & ".Gross = " & EV_Gross.ToString.Trim & " Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & Replace(v_strLastBillValue.ToString.Trim, "'", "''") & "'")
                        ' The master row on Con is rewritten with the rebuilt item count, total,
                        ' tax, discount, rounding and gross. Paid, the cash discount fields and
                        ' Frieght are set to 0 whatever the copied row held.
                        Con.Execute(cnxxUpd)
                    End If
                    If Not rsPrd Is Nothing Then
                        rsPrd.Close()
                    End If
                End If
                ' Returns against the bill are copied when P_Ret is set. They sit in PTRetMas with
                ' the bill number in Creditno. Under the tax filter they are limited by the
                ' trimmed Taxtype, not Taxper.
                If P_Ret = True Then
                    If P_Rtx > 0 Then

                        rsBill1.Open("select * from " & PTRetMas & " Where Ltrim(Rtrim(Creditno)) = '" & v_OldInvSql & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        ' The destination side is looked up by the new number in Creditno. As with
                        ' the other tables, CntVTRN chooses between adding rows and writing into
                        ' the current one.
                        rsBill.Open("select * from " & PTRetMas & " Where Ltrim(Rtrim(Creditno)) = '" & v_NewInvSql & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                ' As with the size tables, column 0 ends up holding the source
                                ' row's value, not the new number. The remaining columns are
                                ' copied by position.
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                        ' In the return section, products and tax types are checked after the
                        ' return rows are copied. For sold lines the checks run before the lines
                        ' are copied.
                        rsPrd.Open("Select Distinct " & PTRetMas & ".Pno1 As Pno1," & PTRetMas & ".Taxtype As Taxtype From " & SalesFilePath & " INNER JOIN " & PTRetMas & " On " & SalesFilePath & ".Invno = " & PTRetMas & ".Creditno Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & v_OldInvSql & "' And Ltrim(Rtrim(" & PTRetMas & ".Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        rsBill1.Open("select * from " & PTRetMas & " Where Ltrim(Rtrim(Creditno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        rsBill.Open("select * from " & PTRetMas & " Where Ltrim(Rtrim(Creditno)) = '" & v_NewInvSql & "'", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rsBill1.RecordCount > 0 Then
                            CntVTRN = rsBill.RecordCount
                            Do While Not rsBill1.EOF
                                If CntVTRN = 0 Then
                                    rsBill.AddNew()
                                End If
                                rsBill.Fields(0).Value = v_strLastBillValue
                                If CntVTRN > 0 Then
                                    rsBill.Update()
                                End If
                                rsBill.Fields(0).Value = rsBill1.Fields(0).Value
                                For Counter = 1 To rsBill1.Fields.Count - 1
                                    rsBill.Fields(Counter).Value = rsBill1.Fields(Counter).Value
                                Next
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                If CntVTRN = 0 Then
                                    rsBill.Update()
                                Else
                                    rsBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                                rsBill1.MoveNext()
                            Loop
                        End If
                        If Not rsBill Is Nothing Then
                            rsBill.Close()
                        End If
                        If Not rsBill1 Is Nothing Then
                            rsBill1.Close()
                        End If
                        ' Without the tax filter, all return rows of the old bill are joined in
                        ' for the checks. Distinct is not used here, so a product can be checked
                        ' more than once.
                        rsPrd.Open("Select " & PTRetMas & ".* From " & SalesFilePath & " INNER JOIN " & PTRetMas & " On " & SalesFilePath & ".Invno = " & PTRetMas & ".Creditno Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & v_OldInvSql & "'", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If
                    NoOfStockT = rsPrd.RecordCount
                    If NoOfStockT > 0 Then
                        Do While Not rsPrd.EOF
                            Product1 = rsPrd.Fields("Pno1").Value
                            TaxPlan1 = rsPrd.Fields("Taxtype").Value

                            If Val(Product1) > 0 Then
                                Call SK_ModExportData.Sk_CheckExportProduct(Product1, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If TaxPlan1.ToString.Trim <> "" Then
                                Call SK_ModExportData.Sk_CheckExportTaxPlan(TaxPlan1, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            rsPrd.MoveNext()
                        Loop
                    End If
                    If Not rsPrd Is Nothing Then
                        rsPrd.Close()
                    End If
                    ' Returned quantity is grouped per product, batch and status as Quantity +
                    ' quantityfree. Only the tax-filtered variant limits the rows by Taxtype.
                    If P_Rtx > 0 Then
                        rsPrd.Open("Select " & PTRetMas & ".Pno1 As Pno1 ," & PTRetMas & ".Batchno As Batchno," & PTRetMas & ".Status As Status,Sum(" & PTRetMas & ".Quantity + " & PTRetMas & ".quantityfree) As Qty From " & PTRetMas & " Where Ltrim(Rtrim(" & PTRetMas & ".Creditno)) = '" & Replace(v_OldInvno, "'", "''") & "' And Ltrim(Rtrim(" & PTRetMas & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & PTRetMas & ".Pno1," & PTRetMas & ".Batchno," & PTRetMas & ".Status", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        rsPrd.Open("Select " & PTRetMas & ".Pno1 As Pno1 ," & PTRetMas & ".Batchno As Batchno," & PTRetMas & ".Status As Status,Sum(" & PTRetMas & ".Quantity + " & PTRetMas & ".quantityfree) As Qty From " & PTRetMas & " Where Ltrim(Rtrim(" & PTRetMas & ".Creditno)) = '" & v_OldInvSql & "' Group By " & PTRetMas & ".Pno1," & PTRetMas & ".Batchno," & PTRetMas & ".Status", con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If
                    NoOfToken = rsPrd.RecordCount
                    If NoOfToken > 0 Then
                        Do While Not rsPrd.EOF
                            If IsDBNull(rsPrd.Fields("Pno1").Value) = False Then
                                If rsPrd.Fields("Pno1").Value.ToString <> "" Then
                                    Cnt1 = rsPrd.Fields("Pno1").Value
                                Else
                                    Cnt1 = 0
                                End If
                            Else
                                Cnt1 = 0
                            End If
                            If IsDBNull(rsPrd.Fields("Batchno").Value) = False Then
                                If rsPrd.Fields("Batchno").Value.ToString <> "" Then
                                    Bno1 = rsPrd.Fields("Batchno").Value
                                Else
                                    Bno1 = ""
                                End If
                            Else
                                Bno1 = ""
                            End If
                            If IsDBNull(rsPrd.Fields("Qty").Value) = False Then
                                If rsPrd.Fields("Qty").Value.ToString <> "" Then
                                    Qty1 = rsPrd.Fields("Qty").Value
                                Else
                                    Qty1 = 0
                                End If
                            Else
                                Qty1 = 0
                            End If
                            ' A null or blank status becomes an empty string. An empty status is
                            ' treated like any status other than F.
                            If IsDBNull(rsPrd.Fields("Status").Value) = False Then
                                If rsPrd.Fields("Status").Value.ToString <> "" Then
                                    EV_Status = rsPrd.Fields("Status").Value
                                Else
                                    EV_Status = ""
                                End If
                            Else
                                EV_Status = ""
                            End If
                            ' Only lines with status F put quantity back into stock. For example,
                            ' 4 returned plus 1 free with status F raise a Stock row at 38 to 43.
                            ' With no Stock row, a row holding +5 is inserted through P_Db1
                            ' instead.
                            If EV_Status = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty1) & " ) Where Val(Stock.Pno1) = '" & Cnt1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(Bno1.Trim, "'", "''") & "'")
                                ST_StockCVal = P_Db.RecordsAffected
                                If Val(ST_StockCVal) = 0 Then
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Cnt1 & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(Bno1.Trim, "'", "''") & "'")
                                End If
                            Else
                                ' Other statuses leave quantity unchanged. This update is only a
                                ' probe: when no Stock row exists, one is inserted with quantity
                                ' 0, so the product and batch still appear in Stock.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Cnt1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(Bno1.Trim, "'", "''") & "'")
                                ST_StockCVal = P_Db.RecordsAffected
                                If Val(ST_StockCVal) = 0 Then
                                    Qty1 = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Cnt1 & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(Bno1.Trim, "'", "''") & "'")
                                End If
                            End If
                            rsPrd.MoveNext()
                        Loop
                    End If

                    If Not rsPrd Is Nothing Then
                        rsPrd.Close()
                    End If
                    ' Return totals are summed from the source return lines under the old number,
                    ' using quantity * rate1, taxamount and discount. They are then rounded the
                    ' same way as the bill.
                    If P_Rtx > 0 Then
                        rsPrd.Open("SELECT Count(" & PTRetMas & ".pno1) AS Nitem, Sum(" & PTRetMas & ".quantity * " & PTRetMas & ".rate1) AS Total, Sum(" & PTRetMas & ".taxamount) AS Tax, Sum(" & PTRetMas & ".discount) AS Dis FROM " & PTRetMas & " Where Ltrim(Rtrim(" & PTRetMas & ".Creditno)) = '" & v_OldInvSql & "' And Ltrim(Rtrim(" & PTRetMas & ".Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                        NoPP = rsPrd.RecordCount
                        If NoPP > 0 Then
                            If IsDBNull(rsPrd.Fields("Nitem").Value) = False Then
                                If rsPrd.Fields("Nitem").Value.ToString <> "" Then
                                    EV_CNoOfItem = rsPrd.Fields("Nitem").Value
                                Else
                                    EV_CNoOfItem = 0
                                End If
                            Else
                                EV_CNoOfItem = 0
                            End If
                            If IsDBNull(rsPrd.Fields("Total").Value) = False Then
                                If rsPrd.Fields("Total").Value.ToString <> "" Then
                                    EV_CAmount = Format(Val(rsPrd.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    EV_CAmount = 0
                                End If
                            Else
                                EV_CAmount = 0
                            End If
                            If IsDBNull(rsPrd.Fields("Tax").Value) = False Then
                                If rsPrd.Fields("Tax").Value.ToString <> "" Then
                                    EV_CTax = Format(Val(rsPrd.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    EV_CTax = 0
                                End If
                            Else
                                EV_CTax = 0
                            End If
                            If IsDBNull(rsPrd.Fields("Dis").Value) = False Then
                                If rsPrd.Fields("Dis").Value.ToString <> "" Then
                                    EV_CProdDis = Format(Val(rsPrd.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    EV_CProdDis = 0
                                End If
                            Else
                                EV_CProdDis = 0
                            End If
                            ' Return net is amount plus tax minus discount. It is rounded by the
                            ' same 0.5-step rule, and Croundedoff holds the difference.
                            EV_CTotal = Val(EV_CAmount) + Val(EV_CTax) - Val(EV_CProdDis)
                            EV_CGross = (Fix(Val(EV_CTotal)) + 0.5)
                            If Val(EV_CGross) > Val(EV_CTotal) Then
                                EV_CGross = EV_CGross - 0.5
                            ElseIf Val(EV_CGross) < Val(EV_CTotal) Then
                                EV_CGross = EV_CGross + 0.5
                            End If
                            EV_CRoundedOff = Val(EV_CGross) - Val(EV_CTotal)
                            EV_CRoundedOff = Format(Val(EV_CRoundedOff), "########0.00")

                            ' The return gross is stored in the master's frieght column as a
                            ' negative amount. For example, a return gross of 200 gives frieght =
                            ' -200.
                            EV_CProdTax = -Val(EV_CGross)

                            ' The bill's net is cut by the return gross and rounded again. This
                            ' uses the EV_ totals set in the bill-total step above, which runs
                            ' under the same P_Rtx test. For example, goods 1000 + tax 50 -
                            ' discount 0 - returns 200 gives 850, so gross is 850 and roundedoff
                            ' is 0.
                            EV_Total1 = Val(EV_Total) + Val(EV_Tax) - Val(EV_Dis) - Val(EV_CGross)
                            EV_Gross = (Fix(Val(EV_Total1)) + 0.5)
                            If Val(EV_Gross) > Val(EV_Total1) Then
                                EV_Gross = EV_Gross - 0.5
                            ElseIf Val(EV_Gross) < Val(EV_Total1) Then
                                EV_Gross = EV_Gross + 0.5
                            End If
                            EV_RoundedOff = (Val(EV_Gross) - Val(EV_Total1))

                            EV_RoundedOff = Format(Val(EV_RoundedOff), "########0.00")
                            '************cTOTAL Value
                            If P_Name = "TRANSFEROUT" Then
                                ' The return counts, return totals, frieght and the new roundedoff
                                ' and gross are written through P_Db against the new number. This
                                ' overrides the gross and roundedoff written through Con just
                                ' before.
                                P_Db.Execute("UPDATE " & SalesFilePath & " SET " & SalesFilePath & ".Cnoofitem = " & Val(EV_CNoOfItem) & ", " & SalesFilePath & ".Camount =" & Val(EV_CAmount) & ", " & SalesFilePath & ".Cprodtax = " & Val(EV_CTax) & ", " & SalesFilePath & ".Cproddiscount = " & Val(EV_CProdDis) & ", " & SalesFilePath & ".frieght = " & Val(EV_CProdTax) & ", " & SalesFilePath & ".Croundedoff = " & Val(EV_CRoundedOff) & ", " & SalesFilePath & ".Cgross = " & Val(EV_CGross) & ", " & SalesFilePath & ".roundedoff = " & Val(EV_RoundedOff) & ", " & SalesFilePath & ".gross = " & Val(EV_Gross) & " Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & v_NewInvSql & "'")
                            Else
                                P_Db.Execute("UPDATE " & SalesFilePath & " SET " & SalesFilePath & ".Cnoofitem = " & Val(EV_CNoOfItem) & ", " & SalesFilePath & ".Camount =" & Val(EV_CAmount) & ", " & SalesFilePath & ".Cprodtax = " & Val(EV_CTax) & ", " & SalesFilePath & ".Cproddiscount = " & Val(EV_CProdDis) & ", " & SalesFilePath & ".frieght = " & Val(EV_CProdTax) & ", " & SalesFilePath & ".Croundedoff = " & Val(EV_CRoundedOff) & ", " & SalesFilePath & ".Cgross = " & Val(EV_CGross) & ", " & SalesFilePath & ".roundedoff = " & Val(EV_RoundedOff) & ", " & SalesFilePath & ".gross = " & Val(EV_Gross) & " Where Ltrim(Rtrim(" & SalesFilePath & ".Invno)) = '" & v_NewInvSql & "'")
                            End If
                        End If
                        If Not rsPrd Is Nothing Then
                            rsPrd.Close()
                        End If
                    End If
                End If
                ' The count rises only when the bill was actually copied. This is the value the
                ' function returns.
                v_ImportCnt = v_ImportCnt + 1
            End If

            SrvStr = P_Name.ToString.ToUpper & " : " & rsSal.Fields("Invno").Value
            If Val(v_CNT1) > 0 Then
                If Temp.Trim <> "" Then
                    P_Db.Execute("UPDATE (" & SalesFilePath & " INNER JOIN " & PTRetDet & " ON " & SalesFilePath & ".Invno = " & PTRetDet & ".Invno) INNER JOIN stock ON (" & PTRetDet & ".batchno = stock.batchno) AND (" & PTRetDet & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & PTRetDet & ".Quantity + " & PTRetDet & ".freequantity + " & PTRetDet & ".repqty) Where " & SalesFilePath & ".Invno In (" & Temp & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & SalesFilePath & " INNER JOIN " & PTRetMas & " ON " & SalesFilePath & ".Invno = " & PTRetMas & ".creditno) INNER JOIN stock ON (" & PTRetMas & ".batchno = stock.batchno) AND (" & PTRetMas & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & PTRetMas & ".quantity - " & PTRetMas & ".quantityfree) Where " & SalesFilePath & ".Invno In (" & Temp & ")")
                    End If
                    P_Db.Execute("Delete * From " & SalesFilePath & " Where Ltrim(Rtrim(Invno)) In (" & Temp & ")")
                    P_Db.Execute("Delete * From " & PTRetDet & " Where Ltrim(Rtrim(Invno)) In (" & Temp & ")")
                    If P_Adj = True Then
                        P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & Temp & ") And Val(Type) In (" & v_BillTypeStr & ")")
                    End If
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & PTRetMas & " Where Ltrim(Rtrim(Creditno)) In (" & Temp & ")")
                    End If

                    If P_Name = "SALE" Then
                        If sizedatadetailserr.Trim <> "" Then
                            P_Db.Execute("Delete * From " & sizedatadetails & " Where Ltrim(Rtrim(Sno)) In (" & Temp & ") And Stype = 'SALE'")
                        End If
                        If SizeAllowederr.Trim <> "" Then
                            P_Db.Execute("Delete * From " & SizeAllowed & " Where Ltrim(Rtrim(rno)) In (" & Temp & ") And recordof = 'SALE'")
                        End If
                        If footdatadetailserr.Trim <> "" Then
                            P_Db.Execute("Delete * From " & footdatadetails & " Where Ltrim(Rtrim(mno)) In (" & Temp & ") And Type = 'SALE'")
                        End If
                        If rscdtlerr.Trim <> "" Then
                            P_Db1.Execute("Delete * From " & rscdtl & " Where Ltrim(Rtrim(Invno)) In (" & Temp & ") And Invtype = 'SALE'")
                        End If
                    ElseIf P_Name = "TRANSFEROUT" Then
                        If sizedatadetailserr.Trim <> "" Then
                            P_Db.Execute("Delete * From " & sizedatadetails & " Where Ltrim(Rtrim(Sno)) In (" & Temp & ") And Stype = 'TOUT'")
                        End If
                        If SizeAllowederr.Trim <> "" Then
                            P_Db.Execute("Delete * From " & SizeAllowed & " Where Ltrim(Rtrim(rno)) In (" & Temp & ") And recordof = 'TOUT'")
                        End If
                        If footdatadetailserr.Trim <> "" Then
                            P_Db.Execute("Delete * From " & footdatadetails & " Where Ltrim(Rtrim(mno)) In (" & Temp & ") And Type = 'TOUT'")
                        End If
                        If rscdtlerr.Trim <> "" Then
                            P_Db1.Execute("Delete * From " & rscdtl & " Where Ltrim(Rtrim(Invno)) In (" & Temp & ") And Invtype = 'TOUT'")
                        End If
                    End If
                End If
                If Not rsSal Is Nothing Then
                    rsSal.Close()
                End If
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & Replace(v_strLastBillValue.ToUpper, "'", "''") & "'")
                Exit Function
            End If

            ' DelStr gathers P_Name in upper case joined to the upper-cased new number, e.g. SALE
            ' with AB126 gives 'SALEAB126'. It is used for the XXX cleanup after the loop, and
            ' skipped bills are added too.
            If DelStr = "" Then
                DelStr = "'" & P_Name.ToUpper & Replace(v_strLastBillValue.ToUpper, "'", "''") & "'"
            Else
                DelStr = DelStr & ",'" & P_Name.ToUpper & Replace(v_strLastBillValue.ToUpper, "'", "''") & "'"
            End If
            ' The cursor moves on first, so nothing after this line in the pass reads from rsSal.
            ' Only v_OldInvno carries the source number forward.
            rsSal.MoveNext()
            strsql = String.Empty
            ' A fresh connection from pms.ADOStrcnn3 is opened and closed for every bill, skipped
            ' ones included. It sets usingstatus = 1 on the old number in the list table for this
            ' bill kind.
            cnList = New ADODB.Connection
            cnList.ConnectionString = pms.ADOStrcnn3
            cnList.Open()
            If P_Name.ToUpper = "PACKING" Then
                strsql = "update PackinvnoList set usingstatus=1 where invno='" & Replace(v_OldInvno, "'", "''") & "'"
                cnList.Execute(strsql)
            ElseIf P_Name.ToUpper = "SALE" Then
                strsql = "update invnoList set usingstatus=1 where invno='" & Replace(v_OldInvno, "'", "''") & "'"
                cnList.Execute(strsql)
            ElseIf P_Name.ToUpper = "TRANSFEROUT" Then
                strsql = "update transferoutinvnoList set usingstatus=1 where invno='" & Replace(v_OldInvno, "'", "''") & "'"
                cnList.Execute(strsql)
            End If
            cnList.Close()
        Loop

        ' One delete removes all collected XXX rows, matched on UCASE(sno). When no bill was read,
        ' DelStr is empty and the In list is left blank.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & DelStr & ")")
        If Not rsSal Is Nothing Then
            rsSal.Close()
        End If

        ' The copied-bill count is returned as Object. Skipped bills are not counted.
        JK_ImportSaleToutNEW = v_ImportCnt
        Exit Function
ERR1:
        MsgBox(Err.Description)

        'Setting Default value for variable
        v_CNT1 = Nothing
        v_ImportCnt = Nothing
        EV_CProdTax = Nothing
        EV_CRoundedOff = Nothing
        EV_CGross = Nothing
        EV_CTotal = Nothing
        EV_CProdDis = Nothing
        EV_CTax = Nothing
        EV_CAmount = Nothing
        EV_CNoOfItem = Nothing
        EV_Status = Nothing
        EV_RoundedOff = Nothing
        EV_Gross = Nothing
        EV_Total1 = Nothing
        EV_Dis = Nothing
        EV_Tax = Nothing
        EV_Total = Nothing
        EV_NoOfItem = Nothing
        NoPP = Nothing
        ST_StockCVal = Nothing
        Qty1 = Nothing
        Bno1 = Nothing
        Cnt1 = Nothing
        CntStock = Nothing
        Temp = Nothing
        Counter = Nothing
        CntVTRN = Nothing
        TaxPlan1 = Nothing
        Product1 = Nothing
        NoOfStockT = Nothing
        Party1 = Nothing
        Update_P_Db = Nothing
        v_OldInvno = Nothing
        dptstr = Nothing
        NoOfToken = Nothing
        Vouchersizelimit = Nothing
        rscdtlerr = Nothing
        rscdtl = Nothing
        SizeAllowederr = Nothing
        SizeAllowed = Nothing
        sizedatadetailserr = Nothing
        sizedatadetails = Nothing
        footdatadetailserr = Nothing
        footdatadetails = Nothing
        PTRetDeterr = Nothing
        Saledetailerr = Nothing
        Saleserr = Nothing
        v_BillTypeStr = Nothing
        PTRetMas = Nothing
        PTRetDet = Nothing
        v_Min = Nothing
        rsBill = Nothing
        rsBill1 = Nothing
        v_strLastBillValue = Nothing
        SalesFilePath = Nothing
        rsTrVal = Nothing
        rsPrd = Nothing
        rsSal = Nothing
        rsExcVal = Nothing
        SrvStr = Nothing
        v_LastBill = Nothing
        v_CNT = Nothing
        ssql = Nothing
        cnxxUpd = Nothing
        Exit Function
        Resume Next
    End Function


End Module
