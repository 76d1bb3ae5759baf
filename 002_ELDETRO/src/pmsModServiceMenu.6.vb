' Converts chosen documents between paired ledgers: sale invoices to transfer-outs and back, and
' purchases to transfer-ins and back. It copies each document's header, detail and return rows
' under a newly allocated number, then deletes the source rows. Two ShowDialog passes on the
' shared cusParty form gather the choices. The first picks a filter mode and a direction; the
' second lists documents dated between pms.cdt1 and pms.cdt2, the filter names and, for
' transfer-out to sale only, a bill series. For each chosen document the target totals are
' recomputed from the copied detail rows, and links in adjustvalue, BillAdjustment and several
' side tables are repointed to the new number and type. All SQL runs on one ADODB connection
' opened from pms.ADOStrcnn.
Imports ADODB
Imports pmsCN
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports PmsRmApp
Imports System.Management

Partial Module pmsModServiceMenu

    ''' <summary>
    ''' Takes no arguments. All input comes from the two cusParty dialog passes and the date range
    ''' in pms.cdt1 and pms.cdt2. Each selected document goes through the same steps in order:
    ''' allocate a number, copy rows, recompute totals, repoint links, then delete the source. The
    ''' later steps look rows up by the new number, so that order must be kept.
    ''' </summary>
    Public Sub Sk_SalePurConversion_NOV2009_U8_23052018()

        ' With Resume Next in force, a statement that raises an error is skipped and execution
        ' continues with the next statement. The loop therefore goes on to the remaining steps and
        ' documents, and the final message is still shown.
        On Error Resume Next
        ' The listing queries below read their date bounds from pms.cdt1 and pms.cdt2 after this
        ' call returns.
        Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        Dim strSaleDate As String
        Dim strSaleNo As String
        Dim strSql As String
        Dim cnt As Integer
        Dim intPmsCnt As Integer
        Dim strNewInvno As String
        Dim strSql1 As String
        Dim intAns As Integer
        Dim str1 As String
        Dim str2 As String
        Dim intVatRecord As Integer
        Dim lstrSq1 As String
        Dim strSql2 As String
        Dim str As String
        Dim dblExcisedute As Double
        Dim strupdate77 As String
        Dim strCusSeries As String
        Dim intType As Integer
        Dim SaleFields As String
        Dim PurchaseFields As String
        Dim SaleDetailFields As String
        Dim CreditNoteFields As String
        Dim PurchaseDetailFields As String
        Dim DebitNoteFields As String
        Dim strMEInvNO As String
        Dim strMEINV As String
        Dim strMEINVNew As String
        Dim ArySplit() As String
        Dim strMEInvDate As String
        Dim intQty As Double
        Dim strMBInvno As String
        Dim strMBNos() As String
        Dim IL As Integer
        Dim strMBT As String
        Dim strMBNOOLD As String
        Dim strMBNONEW As String
        Dim strSql11 As String
        Dim recCount As Integer
        Dim dblFreight As Double
        Dim dblLastGross As Double
        Dim dblLastTotalAmt As Double
        Dim intNItem As Integer
        Dim dblTotal As Double
        Dim dblTotTax As Double
        Dim dblTotDis As Double
        Dim intCrItem As Integer
        Dim dblCrTotal As Double
        Dim dblCrTax As Double
        Dim dblCrDis As Double
        Dim dblCrGross As Double
        Dim dblCrRoundOff As Double
        Dim dblCrLeftAmt As Double
        Dim intRecCnt As Integer
        Dim dblRoundOff As Double
        Dim dblGross As Double
        Dim LeftAmt As Double
        Dim strInvtype As String
        Dim strMastertbl As String
        Dim stradjType As String
        Dim strNewBillNo As String
        Dim strFromType As String
        Dim strToType As String
        Dim strTOuttype As String
        Dim strbilltype As String
        Dim strstockajtype As String
        Dim strstockajtype2 As String
        Dim strMabTblName As String
        Dim intAdType1 As String
        Dim intAdType2 As Integer
        Dim intAdType3 As String
        Dim intAdType4 As Integer
        Dim objTbl1 As Object
        Dim objTbl2 As Object
        Dim objTbl3 As Object
        Dim strSNO As String
        Dim strRetuntbl As String
        Dim strsql111 As String
        Dim strsql22 As String
        Dim strsql222 As String
        Dim strsql311 As String
        Dim strsql33 As String
        Dim strsql333 As String
        Dim strsql411 As String
        Dim strsql44 As String
        Dim strsql444 As String
        Dim strsql511 As String
        Dim strsql55 As String
        Dim strsql555 As String
        Dim strsql511new As String
        Dim strsql3 As String
        Dim strsql4 As String
        Dim strsql5 As String
        Dim strsql6 As String
        Dim strsql7 As String
        Dim strsql8 As String
        Dim strsql9 As String
        Dim strsql10 As String
        Dim strsql11new As String


        ' rstS carries the listing queries, the action queries and the editable BillAdjustment
        ' cursor. rstT is kept for the aggregate reads, so totals can be read while rstS is reused
        ' for updates.
        Dim Ocn As New ADODB.Connection
        Dim rstS As New ADODB.Recordset
        Dim rstT As New ADODB.Recordset
        Ocn.Open(pms.ADOStrcnn)
        ' First dialog pass. List1 holds the filter mode and List2 the conversion direction. Both
        ' are single-select with the first entry preselected, so a choice exists if the user just
        ' closes the dialog.
        With cusParty
            .List1.Items.Clear()
            .List2.Items.Clear()
            .List3.Items.Clear()
            .List4.Items.Clear()
            .List1.Items.Add("COMPANY WISE")
            .List1.Items.Add("TAXPLAN WISE")
            .List1.Items.Add("None")
            .List2.Items.Add("SALE -> TRANSFEROUT")
            .List2.Items.Add("TRANSFEROUT -> SALE")
            .List2.Items.Add("PURCHASE -> TRANSFERIN")
            .List2.Items.Add("TRANSFERIN -> PURCHASE")

            .List1.SelectionMode = SelectionMode.One
            .List1.SetSelected(0, True)
            .List2.SelectionMode = SelectionMode.One
            .List2.SetSelected(0, True)
            .List2.Visible = True
            .List3.Visible = False
            .List4.Visible = False
            .ShowDialog()
            ' Leaving the dialog with List1 emptied ends the routine before any query runs.
            If .List1.Items.Count = 0 Then Exit Sub
            ' Maps the selections to codes. intAns is 1 for company, 2 for tax plan and 3 for
            ' none. intType is 1 to 4 in the order the directions were added. In single-select
            ' mode only one of each set of tests matches.
            If .List1.GetSelected(0) Then intAns = 1
            If .List1.GetSelected(1) Then intAns = 2
            If .List1.GetSelected(2) Then intAns = 3
            If .List2.GetSelected(0) Then intType = 1
            If .List2.GetSelected(1) Then intType = 2
            If .List2.GetSelected(2) Then intType = 3
            If .List2.GetSelected(3) Then intType = 4
            ' Builds the document list for the chosen direction. Each entry joins the number and a
            ' dd/MM/yyyy date with '::', so one list string carries both and is split apart again
            ' in the main loop. The sort puts newer dates first. Within a date, longer numbers
            ' come first, so for example "100" lists ahead of "99" even though the numbers are
            ' text.
            If (intType = 1) Then
                strupdate77 = "Select Sale.Invno + '::' + Format(Sale.Invdate,'dd/MM/yyyy') As Invno From Sale Where Sale.Invdate Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "# Order By Sale.Invdate DESC,Len(Sale.Invno) DESC,Sale.Invno DESC"
            Else
                If (intType = 2) Then
                    strupdate77 = "Select Transferout.Invno + '::' + Format(Transferout.Invdate,'dd/MM/yyyy') As Invno From Transferout Where Transferout.Invdate Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "# Order By Transferout.Invdate DESC,Len(Transferout.Invno) DESC,Transferout.Invno DESC"
                Else
                    If (intType = 3) Then
                        strupdate77 = "Select Purchase.Sno + '::' + Format(Purchase.Sdate,'dd/MM/yyyy') As Invno From Purchase Where Purchase.Sdate Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "# Order By Purchase.Sdate DESC,Len(Purchase.Sno) DESC,Purchase.Sno DESC"
                    Else
                        If (intType = 4) Then
                            strupdate77 = "Select Transferin.Sno + '::' + Format(Transferin.Sdate,'dd/MM/yyyy') As Invno From Transferin Where Transferin.Sdate Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "# Order By Transferin.Sdate DESC,Len(Transferin.Sno) DESC,Transferin.Sno DESC"
                        End If
                    End If
                End If
            End If

            ' Picks the source of the filter names. Company mode lists party names reachable
            ' through Product.Company. Tax-plan mode lists Taxplan.Taxname. With None, str is left
            ' empty, so no filter list is loaded and List2 is hidden.
            If intAns = 1 Then
                str = "Select Distinct Party.Pname As Name From Product INNER JOIN Party On Product.Company = Party.Pcode Order By Party.Pname"
            Else
                If intAns = 2 Then
                    str = "Select Distinct Taxplan.Taxname As Name From TaxPlan Order By Taxplan.Taxname"
                Else
                    If intAns = 3 Then
                        str = ""
                        cusParty.List2.Items.Clear()
                        cusParty.List2.Visible = False
                    End If
                End If
            End If

            ' The first-pass choices are already held in intAns and intType, so the same four
            ' lists are cleared and refilled for the second pass.
            .List1.Items.Clear()
            .List2.Items.Clear()
            .List3.Items.Clear()
            .List4.Items.Clear()
            ' A static cursor gives a real RecordCount, which guards the fill loop. An empty date
            ' range leaves List1 empty, and the later check then exits.
            rstS.Open(strupdate77, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            recCount = rstS.RecordCount
            If recCount > 0 Then
                Do While Not rstS.EOF

                    .List1.Items.Add(rstS.Fields("Invno").Value)
                    rstS.MoveNext()
                Loop
            End If
            ' ADO needs a Recordset to be closed before Open is called again. This
            ' close-and-replace pattern is repeated after every query on rstS.
            If Not rstS Is Nothing Then
                If rstS.State = 1 Then rstS.Close()
            End If
            rstS = New ADODB.Recordset

            ' Filter names load only for company or tax-plan mode. The names come back under the
            ' single alias Name whichever table supplied them.
            If str <> "" Then
                rstS.Open(str, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                recCount = rstS.RecordCount
                If recCount > 0 Then
                    Do While Not rstS.EOF
                        .List2.Items.Add(rstS.Fields("Name").Value)
                        rstS.MoveNext()
                    Loop
                End If
                If Not rstS Is Nothing Then
                    If rstS.State = 1 Then rstS.Close()
                End If
                rstS = New ADODB.Recordset
            End If

            ' The second pass allows several documents and several filter names to be selected at
            ' once.
            .List1.SelectionMode = SelectionMode.MultiExtended
            .List2.SelectionMode = SelectionMode.MultiExtended
            .List2.Visible = True
            .List3.Visible = False
            .List4.Visible = False
            ' When Check1 is ticked, each copy is dated today instead of keeping the source
            ' document's date. See strSaleDate in the main loop.
            .Check1.Text = "Previous Bills To Current Date"
            .Check1.Visible = True

            ' Only TRANSFEROUT -> SALE offers a bill series. The chosen series name is passed to
            ' SK_NewMultiSeriesNo when the new sale number is allocated. Every other direction
            ' passes an empty series.
            If intType = 2 Then
                strstockajtype2 = "Select * From BillSeries"
                rstS.Open(strstockajtype2, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                recCount = rstS.RecordCount
                If recCount > 0 Then
                    Do While Not rstS.EOF
                        .List3.Items.Add(rstS.Fields("Seriesname").Value)
                        rstS.MoveNext()
                    Loop
                End If
                If Not rstS Is Nothing Then
                    If rstS.State = 1 Then rstS.Close()
                End If
                rstS = New ADODB.Recordset
                .List3.SelectionMode = SelectionMode.One
                .List3.Visible = True
                If .List3.Items.Count > 0 Then .List3.SetSelected(0, True)
            End If

            ' In None mode, List2 stays hidden and empty. strSql1 is then never filled, and every
            ' row of a document is copied.
            If intAns = 3 Then
                .List2.Items.Clear()
                .List2.Visible = False
            End If

            .ShowDialog()
            ' If the dialog leaves no documents listed, nothing is converted and no message is
            ' shown.
            If .List1.Items.Count = 0 Then Exit Sub

            ' strCusSeries stays empty unless the direction is TRANSFEROUT -> SALE and BillSeries
            ' had rows. In that case it takes the text of the selected series entry.
            strCusSeries = ""
            If intType = 2 And .List3.Items.Count > 0 Then
                cnt = .List3.SelectedIndex
                strCusSeries = .List3.Items(cnt).ToString
            End If

            intPmsCnt = 0
            For cnt = 0 To .List2.Items.Count - 1
                If .List2.GetSelected(cnt) Then
                    intPmsCnt = 5
                    Exit For
                End If
            Next cnt
            ' Builds strSql1 as a comma list of quoted, apostrophe-doubled names for SQL IN
            ' clauses. Selecting A'B and CD gives 'A''B','CD'. If no name is selected, strSql1
            ' stays empty and later means "no filter".
            For cnt = 0 To .List2.Items.Count - 1
                If .List2.GetSelected(cnt) Then
                    If strSql1 = "" Then
                        strSql1 = "'" & Replace(.List2.Items(cnt).ToString, "'", "''") & "'"
                    Else
                        strSql1 = strSql1 & "," & "'" & Replace(.List2.Items(cnt).ToString, "'", "''") & "'"
                    End If
                End If
            Next

            ' intPmsCnt ends at 5 only if at least one document is selected. With no document
            ' selected, the routine exits quietly.
            intPmsCnt = 0
            For cnt = 0 To .List1.Items.Count - 1
                If .List1.GetSelected(cnt) Then
                    intPmsCnt = 5
                    Exit For
                End If
            Next cnt
            If intPmsCnt = 0 Then Exit Sub

            ' Field lists are built once, before the loop, for each pair of tables: header, detail
            ' and return. The key columns are passed in as well, and the result is spliced into
            ' INSERT ... SELECT after the replaced key columns. Because those inserts name no
            ' target columns, the selected columns map onto the target table by position.
            If intType = 1 Or intType = 2 Then

                ' The objTbl variables are reused in shifting roles between calls. Read each
                ' call's arguments from the three assignments just above it.
                objTbl1 = "Sale"
                objTbl2 = "Transferout"
                objTbl3 = "Invno,Invdate"

                SaleFields = Sk_SameFldTwoTbl(objTbl1, objTbl2, Ocn, objTbl3)

                objTbl3 = "Saledetail"
                objTbl2 = "Transferoutdetail"
                objTbl1 = "Invno"

                SaleDetailFields = Sk_SameFldTwoTbl(objTbl3, objTbl2, Ocn, objTbl1)

                objTbl1 = "Salesreturndetail"
                objTbl2 = "ToutReturndetail"
                objTbl3 = "Creditno"

                CreditNoteFields = Sk_SameFldTwoTbl(objTbl1, objTbl2, Ocn, objTbl3)


            Else


                ' Purchase side: the same three field lists for Purchase/Transferin, their detail
                ' tables and their return tables. Here the keys are Sno, Sdate and Creditno.
                objTbl3 = "Purchase"
                objTbl2 = "Transferin"
                objTbl1 = "Sno,Sdate"

                PurchaseFields = Sk_SameFldTwoTbl(objTbl3, objTbl2, Ocn, objTbl1)

                objTbl1 = "Purchasedetail"
                objTbl2 = "Transferindetail"
                objTbl3 = "Sno"

                PurchaseDetailFields = Sk_SameFldTwoTbl(objTbl1, objTbl2, Ocn, objTbl3)


                objTbl3 = "Purreturndetail"
                objTbl2 = "TinReturndetail"
                objTbl1 = "Creditno"

                DebitNoteFields = Sk_SameFldTwoTbl(objTbl3, objTbl2, Ocn, objTbl1)

            End If

            ' Main loop over the listed documents. Because intPmsCnt is 5 at this point, only
            ' selected entries are processed, one at a time and fully, before the next.
            For cnt = 0 To .List1.Items.Count - 1
                If intPmsCnt = 0 Or .List1.GetSelected(cnt) Then
                    ' Splits "number::date". Apostrophes in the number are doubled because
                    ' strMEInvNO is placed inside quoted SQL literals from here on.
                    ArySplit = Split(.List1.Items(cnt).ToString, "::")
                    strMEInvNO = Replace(ArySplit(0), "'", "''")
                    strMEInvDate = ArySplit(1)
                    ' intQty is a go flag here, not a quantity. 5 means convert. Only a "No" to
                    ' the FormD11 prompt below sets it to 0, and the later delete stage checks it
                    ' on the sale side.
                    intQty = 5
                    ' The date is inserted as a dd/MM/yyyy text literal into the new header's
                    ' Invdate or Sdate.
                    If .Check1.Checked = False Then
                        strSaleDate = strMEInvDate
                    Else
                        strSaleDate = Format(Today, "dd/MM/yyyy")
                    End If

                    ' FormD11detail stores sale-side numbers with a "SALE-" or "TOUT-" prefix. A
                    ' match means the document is already referenced there, so the user is asked
                    ' to confirm before it is moved.
                    If intType = 1 Or intType = 2 Then
                        If intType = 1 Then strMEINV = "SALE-" & strMEInvNO
                        If intType = 2 Then strMEINV = "TOUT-" & strMEInvNO
                        strSql11 = "Select * From FormD11detail Where Invno = '" & strMEINV & "'"
                        rstS.Open(strSql11, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        recCount = rstS.RecordCount
                        If Not rstS Is Nothing Then
                            If rstS.State = 1 Then rstS.Close()
                        End If
                        rstS = New ADODB.Recordset

                        If recCount > 0 Then
                            Dim myans As MsgBoxResult = MsgBox("Convert ???" & vbCr & "Are You Sure ?" & vbCr & "Inv No : " & strMEInvNO & " , Used In Form-DXI !!!", MsgBoxStyle.Question + vbYesNo)
                            ' Declining skips both the copy and, through the intQty test further
                            ' down, the deletion of the source. The document is left untouched.
                            If myans = vbYes Then intQty = 5 Else intQty = 0
                        End If


                        If Val(intQty) > 0 Then

                            ' Table roles for the sale side. strbilltype, strstockajtype and
                            ' strMBInvno are the source header, detail and return tables.
                            ' strstockajtype2, strTOuttype and strMabTblName are their targets.
                            ' Direction 2 swaps each pair, so the same statements below serve both
                            ' directions.
                            If intType = 1 Then
                                strbilltype = "Sale"
                                strstockajtype2 = "Transferout"
                                strstockajtype = "Saledetail"
                                strTOuttype = "Transferoutdetail"
                                strMBInvno = "Salesreturndetail"
                                strMabTblName = "Toutreturndetail"
                            End If
                            If intType = 2 Then
                                strbilltype = "Transferout"
                                strstockajtype2 = "Sale"
                                strstockajtype = "Transferoutdetail"
                                strTOuttype = "Saledetail"
                                strMBInvno = "Toutreturndetail"
                                strMabTblName = "Salesreturndetail"
                            End If

                            ' The new number is drawn against the target header table's Invno and
                            ' Invdate columns. It is reserved only once the header row is inserted
                            ' just below.
                            strNewInvno = SK_NewMultiSeriesNo(strCusSeries, "Invno", strstockajtype2, Ocn, Nothing, "Invdate", 0)


                            ' No filter names: the header, every detail row and every return row
                            ' of the source are copied under the new number. The keys are compared
                            ' with Ltrim(Rtrim()) so padded numbers still match.
                            If strSql1.Trim = "" Then

                                strSql = "Insert Into " & strstockajtype2 & " Select '" & strNewInvno & "' As Invno,'" & strSaleDate & "' As Invdate," & SaleFields & " From " & strbilltype & " Where Ltrim(Rtrim(Invno)) = '" & strMEInvNO.Trim & "'"
                                rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                strSql = "Insert Into " & strTOuttype & " Select '" & strNewInvno & "' As Invno," & SaleDetailFields & " From " & strstockajtype & " Where Ltrim(Rtrim(Invno)) = '" & strMEInvNO.Trim & "'"
                                rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                ' Return rows are copied only when the two return tables share
                                ' copyable fields. An empty list would leave a dangling comma in
                                ' the SELECT.
                                If CreditNoteFields.Trim <> "" Then

                                    strSql = "Insert Into " & strMabTblName & " Select '" & strNewInvno & "' As Creditno," & CreditNoteFields & " From " & strMBInvno & " Where Ltrim(Rtrim(Creditno)) = '" & strMEInvNO.Trim & "'"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                End If
                            Else
                                ' Company filter. Field lists are first rewritten through
                                ' jkMakeProperField with the source table name, because the
                                ' SELECTs below join Product and Party. The header is still copied
                                ' in full. Only detail and return rows whose product's company
                                ' Pname is among the selected names are copied.
                                If intAns = 1 Then
                                    CreditNoteFields = jkMakeProperField(CreditNoteFields, strMBInvno)
                                    SaleDetailFields = jkMakeProperField(SaleDetailFields, strstockajtype)
                                    strSql = "Insert Into " & strstockajtype2 & " Select '" & strNewInvno & "' As Invno,'" & strSaleDate & "' As Invdate," & SaleFields & " From " & strbilltype & " Where Ltrim(Rtrim(Invno)) = '" & strMEInvNO.Trim & "'"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                    strSql = "Insert Into " & strTOuttype & " Select '" & strNewInvno & "' As Invno," & SaleDetailFields & " From (" & strstockajtype & " INNER JOIN Product On " & strstockajtype & ".Pno1 = Product.Pno1) INNER JOIN Party On Product.Company = Party.Pcode Where Ltrim(Rtrim(" & strstockajtype & ".Invno)) = '" & strMEInvNO.Trim & "' And Party.Pname In (" & strSql1 & ")"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    If CreditNoteFields.Trim <> "" Then
                                        strSql = "Insert Into " & strMabTblName & " Select '" & strNewInvno & "' As Creditno," & CreditNoteFields & " From (" & strMBInvno & " INNER JOIN Product On " & strMBInvno & ".Pno1 = Product.Pno1) INNER JOIN Party On Product.Company = Party.Pcode Where Ltrim(Rtrim(" & strMBInvno & ".Creditno)) = '" & strMEInvNO.Trim & "' And Party.Pname In (" & strSql1 & ")"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    End If
                                Else
                                    ' Tax-plan filter. Detail rows are kept when Taxper is one of
                                    ' the chosen tax-plan names, and return rows when Taxtype is.
                                    ' No join is needed, so the field lists are used as returned.
                                    If intAns = 2 Then
                                        strSql = "Insert Into " & strstockajtype2 & " Select '" & strNewInvno & "' As Invno,'" & strSaleDate & "' As Invdate," & SaleFields & " From " & strbilltype & " Where Ltrim(Rtrim(Invno)) = '" & strMEInvNO.Trim & "'"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        strSql = "Insert Into " & strTOuttype & " Select '" & strNewInvno & "' As Invno," & SaleDetailFields & " From " & strstockajtype & " Where Ltrim(Rtrim(Invno)) = '" & strMEInvNO.Trim & "' And Taxper In (" & strSql1 & ")"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        If CreditNoteFields.Trim <> "" Then
                                            strSql = "Insert Into " & strMabTblName & " Select '" & strNewInvno & "' As Creditno," & CreditNoteFields & " From " & strMBInvno & " Where Ltrim(Rtrim(Creditno)) = '" & strMEInvNO.Trim & "' And Taxtype In (" & strSql1 & ")"
                                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        End If
                                    End If
                                End If
                            End If

                            '*******************************End Sale Inv ***************************
                            'Other$ And Total value , tax , discount And no of item update through sale$
                            lstrSq1 = "Select count(" & strTOuttype & ".Pno1) As Nitem ,Sum(" & strTOuttype & ".Quantity * " & strTOuttype & ".rate) As Total,Sum(" & strTOuttype & ".Tax) As Tax,Sum(" & strTOuttype & ".discount) As dis From " & strTOuttype & " Where Ltrim(Rtrim(" & strTOuttype & ".Invno)) = '" & strNewInvno.ToString.Trim & "'"
                            ' Rebuilds the target header's figures from whatever detail rows were
                            ' actually copied. With a filter applied, the copied header's original
                            ' totals no longer match those rows.
                            rstT.Open(lstrSq1, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                            recCount = rstT.RecordCount
                            If recCount > 0 Then

                                ' Sums come back as Null when no detail row was copied. Each
                                ' figure then falls back to 0 instead of failing the conversion.
                                If Not IsDBNull(rstT.Fields("Nitem").Value) Then
                                    If rstT.Fields("Nitem").Value.ToString <> "" Then intNItem = rstT.Fields("Nitem").Value Else intNItem = 0
                                Else
                                    intNItem = 0
                                End If
                                If Not IsDBNull(rstT.Fields("Total").Value) Then
                                    If rstT.Fields("Total").Value.ToString <> "" Then
                                        ' Rounding through Format and back to Double keeps two
                                        ' decimals. For example, 1234.567 becomes "1234.57" and
                                        ' then 1234.57.
                                        dblTotal = Format(rstT.Fields("Total").Value, "########0.00")
                                    Else
                                        dblTotal = 0
                                    End If
                                Else : dblTotal = 0
                                End If
                                If Not IsDBNull(rstT.Fields("Tax").Value) Then
                                    If rstT.Fields("Tax").Value.ToString <> "" Then
                                        dblTotTax = Format(rstT.Fields("Tax").Value, "########0.00")
                                    Else
                                        dblTotTax = 0
                                    End If
                                Else
                                    dblTotTax = 0
                                End If
                                If Not IsDBNull(rstT.Fields("Dis").Value) Then
                                    If rstT.Fields("Dis").Value.ToString <> "" Then
                                        dblTotDis = Format(rstT.Fields("Dis").Value, "########0.00")
                                    Else
                                        dblTotDis = 0
                                    End If
                                Else
                                    dblTotDis = 0
                                End If
                                ' Sale gross is total plus tax minus discount. For example, 1000 +
                                ' 50 - 20 = 1030.
                                dblGross = Val(dblTotal) + Val(dblTotTax) - Val(dblTotDis)
                                ' Rounds to a whole number, except that an exact .50 is left as
                                ' is. Fix plus 0.5 is compared with the gross. 1234.30 gives
                                ' 1234.5, which is higher, so the result drops to 1234. 1234.70
                                ' gives 1234.5, which is lower, so it rises to 1235. 1234.50 is
                                ' equal and stays 1234.5.
                                dblRoundOff = Fix(Val(dblGross))
                                dblRoundOff = dblRoundOff + 0.5
                                If Val(dblRoundOff) > Val(dblGross) Then
                                    dblRoundOff = dblRoundOff - 0.5
                                Else
                                    If Val(dblRoundOff) < Val(dblGross) Then
                                        dblRoundOff = dblRoundOff + 0.5
                                    End If
                                End If
                                intQty = 5

                                ' The round-off difference is stored with the header. For 1234.30
                                ' it is 1234 - 1234.30 = -0.30. For 1234.70 it is 1235 - 1234.70 =
                                ' 0.30.
                                LeftAmt = Val(dblRoundOff) - Val(dblGross)
                                LeftAmt = Format(Val(LeftAmt), "########0.00")
                                ' Writes the recomputed figures to the new header. Paid, cash
                                ' discount and freight are reset to 0, so nothing paid or
                                ' discounted on the source carries over. Gross gets the rounded
                                ' amount.
                                strupdate77 = "UPDATE " & strstockajtype2 & " SET " & strstockajtype2 & ".noitem = " & Val(intNItem) & ", " & strstockajtype2 & ".Total = " & Val(dblTotal) & ", " & strstockajtype2 & ".ProdwiseTax = " & Val(dblTotTax) & ", " & strstockajtype2 & ".Prodwisediscount = " & Val(dblTotDis) & ", " & strstockajtype2 & ".Paid = 0, " & strstockajtype2 & ".Cashdiscounton = 0, " & strstockajtype2 & ".Cashdiscountper = 0, " & strstockajtype2 & ".Cashdiscount = 0, " & strstockajtype2 & ".Frieght = 0, " & strstockajtype2 & ".Roundedoff = " & Val(LeftAmt) & ", " & strstockajtype2 & ".Gross = " & Val(dblRoundOff) & " Where Ltrim(Rtrim(" & strstockajtype2 & ".Invno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstS.Open(strupdate77, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            End If
                            If Not rstT Is Nothing Then
                                If rstT.State = 1 Then rstT.Close()
                            End If
                            ' When return rows exist, their totals are recomputed the same way
                            ' from the target return table, using quantity * rate1, taxamount and
                            ' discount.
                            If CreditNoteFields.Trim <> "" Then
                                lstrSq1 = "SELECT Count(" & strMabTblName & ".pno1) AS Nitem, Sum(" & strMabTblName & ".quantity * " & strMabTblName & ".rate1) AS Total, Sum(" & strMabTblName & ".taxamount) AS Tax, Sum(" & strMabTblName & ".discount) AS Dis FROM " & strMabTblName & " Where Ltrim(Rtrim(" & strMabTblName & ".Creditno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstT.Open(lstrSq1, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                recCount = rstT.RecordCount
                                If recCount > 0 Then
                                    If Not IsDBNull(rstT.Fields("Nitem").Value) Then
                                        If rstT.Fields("Nitem").Value.ToString <> "" Then intCrItem = rstT.Fields("Nitem").Value Else intCrItem = 0
                                    Else
                                        intCrItem = 0
                                    End If
                                    If Not IsDBNull(rstT.Fields("Total").Value) Then
                                        If rstT.Fields("Total").Value.ToString <> "" Then
                                            dblCrTotal = Format(rstT.Fields("Total").Value, "########0.00")
                                        Else
                                            dblCrTotal = 0
                                        End If
                                    Else : dblCrTotal = 0
                                    End If
                                    If Not IsDBNull(rstT.Fields("Tax").Value) Then
                                        If rstT.Fields("Tax").Value.ToString <> "" Then
                                            dblCrTax = Format(rstT.Fields("Tax").Value, "########0.00")
                                        Else
                                            dblCrTax = 0
                                        End If
                                    Else
                                        dblCrTax = 0
                                    End If
                                    If Not IsDBNull(rstT.Fields("Dis").Value) Then
                                        If rstT.Fields("Dis").Value.ToString <> "" Then
                                            dblCrDis = Format(rstT.Fields("Dis").Value, "########0.00")
                                        Else
                                            dblCrDis = 0
                                        End If
                                    Else
                                        dblCrDis = 0
                                    End If

                                    ' Return gross is rounded with the same Fix-plus-half rule as
                                    ' the main gross.
                                    dblCrGross = Val(dblCrTotal) + Val(dblCrTax) - Val(dblCrDis)
                                    dblCrRoundOff = Fix(Val(dblCrGross))
                                    dblCrRoundOff = dblCrRoundOff + 0.5
                                    If Val(dblCrRoundOff) > Val(dblCrGross) Then
                                        dblCrRoundOff = dblCrRoundOff - 0.5
                                    Else
                                        If Val(dblCrRoundOff) < Val(dblCrGross) Then
                                            dblCrRoundOff = dblCrRoundOff + 0.5
                                        End If
                                    End If

                                    dblCrLeftAmt = Val(dblCrRoundOff) - Val(dblCrGross)
                                    dblCrLeftAmt = Format(Val(dblCrLeftAmt), "########0.00")
                                    ' Freight is written as the negative of the rounded return
                                    ' amount. For example, a return total of 100.40 rounds to 100
                                    ' and gives freight -100.
                                    dblFreight = 0 - Val(dblCrRoundOff)

                                    ' The header's net is reduced by the rounded return amount and
                                    ' rounded again. With sale gross 1030 and rounded return 100,
                                    ' the net is 930, the final gross is 930 and the round-off is
                                    ' 0.
                                    dblLastTotalAmt = Val(dblTotal) + Val(dblTotTax) - Val(dblTotDis) - Val(dblCrRoundOff)
                                    dblLastGross = Fix(Val(dblLastTotalAmt))
                                    dblLastGross = dblLastGross + 0.5
                                    If Val(dblLastGross) > Val(dblLastTotalAmt) Then
                                        dblLastGross = dblLastGross - 0.5
                                    Else
                                        If Val(dblLastGross) < Val(dblLastTotalAmt) Then
                                            dblLastGross = dblLastGross + 0.5
                                        End If
                                    End If

                                    LeftAmt = Val(dblLastGross) - Val(dblLastTotalAmt)
                                    LeftAmt = Format(Val(LeftAmt), "########0.00")

                                    ' Writes the return figures into the C-prefixed columns. It
                                    ' also overwrites the freight, roundedoff and gross set by the
                                    ' earlier update, so this update must run after that one.
                                    If intType = 1 Then

                                        strSql = "UPDATE " & strstockajtype2 & " SET " & strstockajtype2 & ".Cnoofitem = " & Val(intCrItem) & ", " & strstockajtype2 & ".Camount =" & Val(dblCrTotal) & ", " & strstockajtype2 & ".Cprodtax = " & Val(dblCrTax) & ", " & strstockajtype2 & ".Cproddiscount = " & Val(dblCrDis) & ", " & strstockajtype2 & ".frieght = " & Val(dblFreight) & ", " & strstockajtype2 & ".Croudedoff = " & Val(dblCrLeftAmt) & ", " & strstockajtype2 & ".Cgross = " & Val(dblCrRoundOff) & ", " & strstockajtype2 & ".roundedoff = " & Val(LeftAmt) & ", " & strstockajtype2 & ".gross = " & Val(dblLastGross) & " Where Ltrim(Rtrim(" & strstockajtype2 & ".Invno)) = '" & strNewInvno.ToString.Trim & "'"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Else

                                        strSql = "UPDATE " & strstockajtype2 & " SET " & strstockajtype2 & ".Cnoofitem = " & Val(intCrItem) & ", " & strstockajtype2 & ".Camount =" & Val(dblCrTotal) & ", " & strstockajtype2 & ".Cprodtax = " & Val(dblCrTax) & ", " & strstockajtype2 & ".Cproddiscount = " & Val(dblCrDis) & ", " & strstockajtype2 & ".frieght = " & Val(dblFreight) & ", " & strstockajtype2 & ".Croundedoff = " & Val(dblCrLeftAmt) & ", " & strstockajtype2 & ".Cgross = " & Val(dblCrRoundOff) & ", " & strstockajtype2 & ".roundedoff = " & Val(LeftAmt) & ", " & strstockajtype2 & ".gross = " & Val(dblLastGross) & " Where Ltrim(Rtrim(" & strstockajtype2 & ".Invno)) = '" & LTrim(RTrim(strNewInvno)) & "'"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    End If
                                End If
                                If Not rstT Is Nothing Then
                                    If rstT.State = 1 Then rstT.Close()
                                End If
                            End If
                            '*************************************************************************
                            If intType = 1 Then
                                ' Per-direction tags for the link tables. strInvtype is the tag
                                ' the old rows carry and strMastertbl the tag they move to.
                                ' stradjType and strNewBillNo are the prefixed old and new
                                ' numbers. Sale to transfer-out maps adjustvalue Type 1 to 31 and
                                ' 11 to 32, and the reverse direction maps them back.
                                strInvtype = "SALE"
                                strMastertbl = "TOUT"
                                stradjType = "SALE-" & strMEInvNO
                                strNewBillNo = "TOUT-" & strNewInvno
                                intAdType1 = 1
                                intAdType2 = 31
                                intAdType3 = 11
                                intAdType4 = 32
                                strFromType = "Distribution"
                                strToType = "TransferOut"
                            End If

                            If intType = 2 Then
                                strInvtype = "TOUT"
                                strMastertbl = "SALE"
                                stradjType = "TOUT-" & strMEInvNO
                                strNewBillNo = "SALE-" & strNewInvno
                                intAdType1 = 31
                                intAdType2 = 1
                                intAdType3 = 32
                                intAdType4 = 11
                                strFromType = "TransferOut"
                                strToType = "Distribution"
                            End If

                            ' adjustvalue rows that name this document in fromno get the new
                            ' number, the paired type code and the new Totype. Each of the two
                            ' updates matches one type code.
                            strSql = "Update adjustvalue Set fromno = '" & strNewInvno & "',Type = " & intAdType2 & ",Totype = '" & strToType & "' Where fromno = '" & strMEInvNO & "' And Type In (" & intAdType1 & ")"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strSql = "Update adjustvalue Set fromno = '" & strNewInvno & "',Type = " & intAdType4 & ",Totype = '" & strToType & "' Where fromno = '" & strMEInvNO & "' And Type In (" & intAdType3 & ")"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            ' Rows that name the document in tono are repointed only when their
                            ' type is 3, 15 or 20 and their Totype still names the source kind.
                            strSql = "Update adjustvalue Set tono = '" & strNewInvno & "',Totype='" & strToType & "' Where tono = '" & strMEInvNO & "' And Type IN (3,15,20) And Totype = '" & strFromType & "'"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            ' Single-bill adjustments (Type 1) store the bare number in
                            ' Billdetails and the prefixed number in Billno, so both are replaced
                            ' together.
                            strSql = "Update BillAdjustment Set Billdetails = '" & strNewInvno & "',Billno = '" & strNewBillNo & "' Where Billdetails = '" & strMEInvNO & "' And Billno = '" & stradjType & "' And Type = (1)"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            ' Multi-bill adjustments (Type 2) hold parallel comma lists. The LIKE
                            ' match is only a coarse pre-filter, since "%12%" also matches 120.
                            ' The loop below checks each element exactly.
                            str1 = "%" & strMEInvNO & "%"
                            str2 = "%" & strFromType & "%"
                            strSql = "Select * From Billadjustment Where Type = (2) And Billdetails Like '" & str1 & "' And BillType Like '" & str2 & "'"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            recCount = rstS.RecordCount
                            If recCount > 0 Then
                                Do While Not rstS.EOF
                                    intVatRecord = 0
                                    If Not IsDBNull(rstS.Fields("Billdetails").Value) Then strSql11 = rstS.Fields("Billdetails").Value Else strSql11 = ""
                                    If Not IsDBNull(rstS.Fields("BillType").Value) Then strSql2 = rstS.Fields("BillType").Value Else strSql2 = ""
                                    ArySplit = Split(strSql11, ",")
                                    strMBNos = Split(strSql2, ",")
                                    ' Element IL of Billdetails pairs with element IL of BillType.
                                    ' For example, with Billdetails "120,12", BillType
                                    ' "Distribution,Distribution" and old number 12, only the
                                    ' second element matches. It becomes the new number, giving
                                    ' "120,<new>".
                                    For IL = LBound(ArySplit) To UBound(ArySplit)
                                        strMBT = strMBNos(IL)
                                        strMBNOOLD = ArySplit(IL)
                                        If strMBT.ToUpper = strFromType.ToUpper And strMBNOOLD = strMEInvNO Then
                                            ArySplit(IL) = strNewInvno
                                            intVatRecord = 5
                                        End If
                                    Next IL
                                    ' Only rows with a matching element are written back. The
                                    ' whole BillType field is then set to the single target type
                                    ' name.
                                    If Val(intVatRecord) > 0 Then
                                        strMBNONEW = Join(ArySplit, ",")
                                        rstS.Fields("Billdetails").Value = strMBNONEW
                                        rstS.Fields("BillType").Value = strToType
                                        rstS.UpdateBatch(AffectEnum.adAffectCurrent)
                                        rstS.UpdateBatch(AffectEnum.adAffectCurrent)
                                    End If
                                    rstS.MoveNext()
                                Loop
                            End If
                            If Not rstS Is Nothing Then
                                If rstS.State = 1 Then rstS.Close()
                            End If
                            rstS = New ADODB.Recordset


                            ' Reverse-charge rows for the old number are deleted, not moved to the
                            ' new number.
                            strRetuntbl = "Delete * From purrevchargedetail Where sno = '" & strMEInvNO & "' And invtype = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            ' Side tables hold the number together with a document tag. Each row
                            ' matching the old number and the source tag gets the new number and,
                            ' in most tables, the target tag.
                            strRetuntbl = "Update PurchaseLabourDetail Set sno = '" & strNewInvno & "',Type = '" & strMastertbl & "' Where sno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strRetuntbl = "Update SaleOtherInfo Set Invno = '" & strNewInvno & "',invtype = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And invtype = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strRetuntbl = "Update Footerdetail Set Mno = '" & strNewInvno & "',Type = '" & strInvtype & "' Where Mno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strRetuntbl = "Update CompanyOrderbilldetails Set Invno = '" & strNewInvno & "',Type = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strSaleNo = stradjType
                            strMEINVNew = strNewBillNo
                            ' FormD11detail uses the prefixed form. For example, "SALE-" plus the
                            ' old number becomes "TOUT-" plus the new number, so this document's
                            ' DXI link follows it.
                            strRetuntbl = "Update FormD11detail Set Invno = '" & strMEINVNew & "' Where Invno = '" & strSaleNo & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strRetuntbl = "Update LRdetail Set Invno = '" & strNewInvno & "',Type = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strRetuntbl = "Update RsCollectionDetail Set Invno = '" & strNewInvno & "',Invtype = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And Invtype = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strRetuntbl = "Update Sdatadetail Set Sno = '" & strNewInvno & "',Stype = '" & strMastertbl & "' Where Sno = '" & strMEInvNO & "' And Stype = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strRetuntbl = "Update SizeData Set rno = '" & strNewInvno & "',recordof = '" & strMastertbl & "' Where rno = '" & strMEInvNO & "' And recordof = '" & strInvtype & "'"
                            rstS.Open(strRetuntbl, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                        End If
                    Else
                        ' Purchase side, directions 3 and 4. No FormD11 prompt is shown here, so
                        ' intQty keeps the 5 set earlier and the document is always converted.
                        If intType = 3 Or intType = 4 Then
                            If intType = 3 Then

                                ' Same table roles as the sale side, over the Purchase/Transferin
                                ' header, detail and return tables keyed by Sno and Creditno.
                                ' Direction 4 swaps each pair.
                                strbilltype = "Purchase"
                                strstockajtype2 = "Transferin"
                                strstockajtype = "Purchasedetail"
                                strTOuttype = "Transferindetail"
                                strMBInvno = "Purreturndetail"
                                strMabTblName = "Tinreturndetail"
                            End If
                            If intType = 4 Then
                                strbilltype = "Transferin"
                                strstockajtype2 = "Purchase"
                                strstockajtype = "Transferindetail"
                                strTOuttype = "Purchasedetail"
                                strMBInvno = "Tinreturndetail"
                                strMabTblName = "Purreturndetail"
                            End If
                            ' New purchase-side numbers are drawn from the target table's Sno and
                            ' Sdate with no series.
                            strNewInvno = SK_NewMultiSeriesNo("", "Sno", strstockajtype2, Ocn, Nothing, "Sdate", 0)

                            ' Copy step for the purchase side. An empty filter copies every row.
                            ' Company and tax-plan modes filter the detail and return rows exactly
                            ' as on the sale side.
                            If strSql1.Trim = "" Then

                                strSql = "Insert Into " & strstockajtype2 & " Select '" & strNewInvno & "' As Sno,'" & strSaleDate & "' As Sdate," & PurchaseFields & " From " & strbilltype & " Where Ltrim(Rtrim(Sno)) = '" & strMEInvNO.Trim & "'"
                                rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                strSql = "Insert Into " & strTOuttype & " Select '" & strNewInvno & "' As Sno," & PurchaseDetailFields & " From " & strstockajtype & " Where Ltrim(Rtrim(Sno)) = '" & LTrim(RTrim(strMEInvNO)) & "'"
                                rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)


                                If DebitNoteFields.Trim <> "" Then
                                    strSql = "Insert Into " & strMabTblName & " Select '" & strNewInvno & "' As Creditno," & DebitNoteFields & " From " & strMBInvno & " Where Ltrim(Rtrim(Creditno)) = '" & strMEInvNO.Trim & "'"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                End If
                            Else
                                If intAns = 1 Then
                                    DebitNoteFields = jkMakeProperField(DebitNoteFields, strMBInvno)
                                    PurchaseDetailFields = jkMakeProperField(PurchaseDetailFields, strstockajtype)
                                    strSql = "Insert Into " & strstockajtype2 & " Select '" & strNewInvno & "' As Sno,'" & strSaleDate & "' As Sdate," & PurchaseFields & " From " & strbilltype & " Where Ltrim(Rtrim(Sno)) = '" & strMEInvNO.Trim & "'"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                    strSql = "Insert Into " & strTOuttype & " Select '" & strNewInvno & "' As Sno," & PurchaseDetailFields & " From (" & strstockajtype & " INNER JOIN Product On " & strstockajtype & ".Pno1 = Product.Pno1) INNER JOIN Party On Product.Company = Party.Pcode Where Ltrim(Rtrim(" & strstockajtype & ".Sno)) = '" & strMEInvNO.Trim & "' And Party.Pname In (" & strSql1 & ")"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)


                                    If DebitNoteFields.Trim <> "" Then
                                        strSql = "Insert Into " & strMabTblName & " Select '" & strNewInvno & "' As Creditno," & DebitNoteFields & " From (" & strMBInvno & " INNER JOIN Product On " & strMBInvno & ".Pno1 = Product.Pno1) INNER JOIN Party On Product.Company = Party.Pcode Where Ltrim(Rtrim(" & strMBInvno & ".Creditno)) = '" & strMEInvNO.Trim & "' And Party.Pname In (" & strSql1 & ")"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    End If
                                Else
                                    If intAns = 2 Then
                                        strSql = "Insert Into " & strstockajtype2 & " Select '" & strNewInvno & "' As Sno,'" & strSaleDate & "' As Sdate," & PurchaseFields & " From " & strbilltype & " Where Ltrim(Rtrim(Sno)) = '" & strMEInvNO.Trim & "'"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        strSql = "Insert Into " & strTOuttype & " Select '" & strNewInvno & "' As Sno," & PurchaseDetailFields & " From " & strstockajtype & " Where Ltrim(Rtrim(Sno)) = '" & strMEInvNO.Trim & "' And Taxper In (" & strSql1 & ")"
                                        rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        If DebitNoteFields.Trim <> "" Then
                                            strSql = "Insert Into " & strMabTblName & " Select '" & strNewInvno & "' As Creditno," & DebitNoteFields & " From " & strMBInvno & " Where Ltrim(Rtrim(Creditno)) = '" & strMEInvNO.Trim & "' And Taxtype In (" & strSql1 & ")"
                                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        End If
                                    End If
                                End If
                            End If

                            ' Purchase detail totals use qtybilled * purchaserate, discountamount
                            ' and the ExciseCstAmt column, unlike the sale-side columns.
                            lstrSq1 = "Select count(" & strTOuttype & ".Pno1) As Nitem ,Sum(" & strTOuttype & ".qtybilled * " & strTOuttype & ".purchaserate) As Total,Sum(" & strTOuttype & ".Tax) As Tax,Sum(" & strTOuttype & ".discountamount) As dis,Sum(" & strTOuttype & ".ExciseCstAmt) As ExciseAmt From " & strTOuttype & " Where Ltrim(Rtrim(" & strTOuttype & ".Sno)) = '" & strNewInvno.ToString.Trim & "'"
                            rstT.Open(lstrSq1, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            recCount = rstT.RecordCount
                            If recCount > 0 Then

                                If Not IsDBNull(rstT.Fields("Nitem").Value) Then
                                    If rstT.Fields("Nitem").Value.ToString <> "" Then intNItem = rstT.Fields("Nitem").Value Else intNItem = 0
                                Else
                                    intNItem = 0
                                End If
                                If Not IsDBNull(rstT.Fields("Total").Value) Then
                                    If rstT.Fields("Total").Value.ToString <> "" Then
                                        dblTotal = Format(rstT.Fields("Total").Value, "########0.00")
                                    Else
                                        dblTotal = 0
                                    End If
                                Else : dblTotal = 0
                                End If
                                If Not IsDBNull(rstT.Fields("Tax").Value) Then
                                    If rstT.Fields("Tax").Value.ToString <> "" Then
                                        dblTotTax = Format(rstT.Fields("Tax").Value, "########0.00")
                                    Else
                                        dblTotTax = 0
                                    End If
                                Else
                                    dblTotTax = 0
                                End If
                                If Not IsDBNull(rstT.Fields("Dis").Value) Then
                                    If rstT.Fields("Dis").Value.ToString <> "" Then
                                        dblTotDis = Format(rstT.Fields("Dis").Value, "########0.00")
                                    Else
                                        dblTotDis = 0
                                    End If
                                Else
                                    dblTotDis = 0
                                End If

                                If Not IsDBNull(rstT.Fields("ExciseAmt").Value) Then
                                    If rstT.Fields("ExciseAmt").Value.ToString <> "" Then
                                        dblExcisedute = Format(rstT.Fields("ExciseAmt").Value, "########0.00")
                                    Else
                                        dblExcisedute = 0
                                    End If
                                Else
                                    dblExcisedute = 0
                                End If

                                ' Purchase gross adds excise. For example, 1000 + 50 tax + 30
                                ' excise - 20 discount = 1060. It is then rounded with the same
                                ' Fix-plus-half rule.
                                dblGross = Val(dblTotal) + Val(dblTotTax) + Val(dblExcisedute) - Val(dblTotDis)
                                dblRoundOff = Fix(Val(dblGross))
                                dblRoundOff = dblRoundOff + 0.5
                                If Val(dblRoundOff) > Val(dblGross) Then
                                    dblRoundOff = dblRoundOff - 0.5
                                Else
                                    If Val(dblRoundOff) < Val(dblGross) Then
                                        dblRoundOff = dblRoundOff + 0.5
                                    End If
                                End If
                                intQty = 5

                                LeftAmt = Val(dblRoundOff) - Val(dblGross)
                                LeftAmt = Format(Val(LeftAmt), "########0.00")

                                ' The purchase header uses its own column names (prodtax, proddis,
                                ' ExciseAmt, cashdiscountamount). Paid, cash discount and freight
                                ' are reset to 0, as on the sale side.
                                strupdate77 = "UPDATE " & strstockajtype2 & " " & "SET " & strstockajtype2 & ".noitem = " & Val(intNItem) & ", " & strstockajtype2 & ".total = " & Val(dblTotal) & ", " & strstockajtype2 & ".prodtax = " & Val(dblTotTax) & ", " & strstockajtype2 & ".proddis = " & Val(dblTotDis) & ", " & strstockajtype2 & ".ExciseAmt = " & Val(dblExcisedute) & ", " & strstockajtype2 & ".Paid = 0, " & strstockajtype2 & ".Cashdiscounton = 0, " & strstockajtype2 & ".Cashdiscountper = 0, " & strstockajtype2 & ".cashdiscountamount = 0, " & strstockajtype2 & ".Frieght = 0, " & strstockajtype2 & ".Roundedoff = " & Val(LeftAmt) & ", " & strstockajtype2 & ".Gross = " & Val(dblRoundOff) & "" & " Where Ltrim(Rtrim(" & strstockajtype2 & ".Sno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstS.Open(strupdate77, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            End If

                            If Not rstT Is Nothing Then
                                If rstT.State = 1 Then rstT.Close()
                            End If

                            ' Debit-note rows are totalled the same way as sale returns. The
                            ' result then overwrites the header's freight, roundedoff and gross.
                            If DebitNoteFields.Trim <> "" Then
                                lstrSq1 = "SELECT Count(" & strMabTblName & ".pno1) AS Nitem, Sum(" & strMabTblName & ".quantity * " & strMabTblName & ".rate1) AS Total, Sum(" & strMabTblName & ".taxamount) AS Tax, Sum(" & strMabTblName & ".discount) AS Dis FROM " & strMabTblName & " Where Ltrim(Rtrim(" & strMabTblName & ".Creditno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstT.Open(lstrSq1, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                recCount = rstT.RecordCount
                                If recCount > 0 Then

                                    If Not IsDBNull(rstT.Fields("Nitem").Value) Then
                                        If rstT.Fields("Nitem").Value.ToString <> "" Then intCrItem = rstT.Fields("Nitem").Value Else intCrItem = 0
                                    Else
                                        intCrItem = 0
                                    End If
                                    If Not IsDBNull(rstT.Fields("Total").Value) Then
                                        If rstT.Fields("Total").Value.ToString <> "" Then
                                            dblCrTotal = Format(rstT.Fields("Total").Value, "########0.00")
                                        Else
                                            dblCrTotal = 0
                                        End If
                                    Else : dblCrTotal = 0
                                    End If
                                    If Not IsDBNull(rstT.Fields("Tax").Value) Then
                                        If rstT.Fields("Tax").Value.ToString <> "" Then
                                            dblCrTax = Format(rstT.Fields("Tax").Value, "########0.00")
                                        Else
                                            dblCrTax = 0
                                        End If
                                    Else
                                        dblCrTax = 0
                                    End If
                                    If Not IsDBNull(rstT.Fields("Dis").Value) Then
                                        If rstT.Fields("Dis").Value.ToString <> "" Then
                                            dblCrDis = Format(rstT.Fields("Dis").Value, "########0.00")
                                        Else
                                            dblCrDis = 0
                                        End If
                                    Else
                                        dblCrDis = 0
                                    End If

                                    dblCrGross = Val(dblCrTotal) + Val(dblCrTax) - Val(dblCrDis)
                                    dblCrRoundOff = Fix(Val(dblCrGross))
                                    dblCrRoundOff = dblCrRoundOff + 0.5
                                    If Val(dblCrRoundOff) > Val(dblCrGross) Then
                                        dblCrRoundOff = dblCrRoundOff - 0.5
                                    Else
                                        If Val(dblCrRoundOff) < Val(dblCrGross) Then
                                            dblCrRoundOff = dblCrRoundOff + 0.5
                                        End If
                                    End If

                                    dblCrLeftAmt = Val(dblCrRoundOff) - Val(dblCrGross)
                                    dblCrLeftAmt = Format(Val(dblCrLeftAmt), "########0.00")
                                    dblFreight = 0 - Val(dblCrRoundOff)

                                    ' The net after returns is built from total, tax and discount
                                    ' less the rounded return amount, then rounded again.
                                    dblLastTotalAmt = Val(dblTotal) + Val(dblTotTax) - Val(dblTotDis) - Val(dblCrRoundOff)
                                    dblLastGross = Fix(Val(dblLastTotalAmt))
                                    dblLastGross = dblLastGross + 0.5
                                    If Val(dblLastGross) > Val(dblLastTotalAmt) Then
                                        dblLastGross = dblLastGross - 0.5
                                    Else
                                        If Val(dblLastGross) < Val(dblLastTotalAmt) Then
                                            dblLastGross = dblLastGross + 0.5
                                        End If
                                    End If

                                    LeftAmt = Val(dblLastGross) - Val(dblLastTotalAmt)
                                    LeftAmt = Format(Val(LeftAmt), "########0.00")

                                    strSql = "UPDATE " & strstockajtype2 & " " & "SET " & strstockajtype2 & ".Cnoofitem = " & Val(intCrItem) & ", " & strstockajtype2 & ".Camount =" & Val(dblCrTotal) & ", " & strstockajtype2 & ".Cprodtax = " & Val(dblCrTax) & ", " & strstockajtype2 & ".Cproddiscount = " & Val(dblCrDis) & ", " & strstockajtype2 & ".frieght = " & Val(dblFreight) & ", " & strstockajtype2 & ".Croundedoff = " & Val(dblCrLeftAmt) & ", " & strstockajtype2 & ".Cgross = " & Val(dblCrRoundOff) & ", " & strstockajtype2 & ".roundedoff = " & Val(LeftAmt) & ", " & strstockajtype2 & ".gross = " & Val(dblLastGross) & "" & " Where Ltrim(Rtrim(" & strstockajtype2 & ".Sno)) = '" & strNewInvno.ToString.Trim & "'"
                                    rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                End If
                                If Not rstT Is Nothing Then
                                    If rstT.State = 1 Then rstT.Close()
                                End If
                            End If

                            ' Purchase-side tags and codes. Purchase to transfer-in maps
                            ' adjustvalue Type 6 to 8 and 7 to 9, and transfer-in to purchase maps
                            ' them back.
                            If intType = 3 Then
                                strInvtype = "PUR"
                                strMastertbl = "TIN"
                                stradjType = "PUR-" & strMEInvNO
                                strNewBillNo = "TIN-" & strNewInvno
                                intAdType1 = 6
                                intAdType2 = 8
                                intAdType3 = 7
                                intAdType4 = 9
                                strFromType = "Purchase"
                                strToType = "TransferIn"
                            End If
                            If intType = 4 Then
                                strInvtype = "TIN"
                                strMastertbl = "PUR"
                                stradjType = "TIN-" & strMEInvNO
                                strNewBillNo = "PUR-" & strNewInvno
                                intAdType1 = 8
                                intAdType2 = 6
                                intAdType3 = 9
                                intAdType4 = 7
                                strFromType = "TransferIn"
                                strToType = "Purchase"
                            End If

                            strSql = "Update adjustvalue Set fromno = '" & strNewInvno & "',Type = " & intAdType2 & ",Totype = '" & strToType & "' Where fromno = '" & strMEInvNO & "' And Type In (" & intAdType1 & ")"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strSql = "Update adjustvalue Set fromno = '" & strNewInvno & "',Type = " & intAdType4 & ",Totype = '" & strToType & "' Where fromno = '" & strMEInvNO & "' And Type In (" & intAdType3 & ")"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            ' Purchase-side tono links are repointed only for types 4, 11 and 21
                            ' whose Totype still names the source kind.
                            strSql = "Update adjustvalue Set tono = '" & strNewInvno & "',Totype='" & strToType & "' Where tono = '" & strMEInvNO & "' And Type IN (4,11,21) And Totype = '" & strFromType & "'"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strSql = "Update BillAdjustment Set Billdetails = '" & strNewInvno & "',Billno = '" & strNewBillNo & "' Where Billdetails = '" & strMEInvNO & "' And Billno = '" & stradjType & "' And Type = (1)"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            str1 = "%" & strMEInvNO & "%"
                            str2 = "%" & strFromType & "%"
                            ' Same coarse LIKE pre-filter and exact element check as on the sale
                            ' side, applied to multi-bill adjustments that cite this purchase-side
                            ' document.
                            strSql = "Select * From Billadjustment Where Type = (2) And Billdetails Like '" & str1 & "' And BillType Like '" & str2 & "'"
                            rstS.Open(strSql, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            recCount = rstS.RecordCount
                            If recCount > 0 Then
                                Do While Not rstS.EOF
                                    intVatRecord = 0
                                    If Not IsDBNull(rstS.Fields("Billdetails").Value) Then strSql11 = rstS.Fields("Billdetails").Value Else strSql11 = ""
                                    If Not IsDBNull(rstS.Fields("BillType").Value) Then strSql2 = rstS.Fields("BillType").Value Else strSql2 = ""
                                    ArySplit = Split(strSql11, ",")
                                    strMBNos = Split(strSql2, ",")
                                    For IL = LBound(ArySplit) To UBound(ArySplit)
                                        strMBT = strMBNos(IL)
                                        strMBNOOLD = ArySplit(IL)
                                        If strMBT.ToUpper = strFromType.ToUpper And strMBNOOLD = strMEInvNO Then
                                            ArySplit(IL) = strNewInvno
                                            intVatRecord = 5
                                        End If
                                    Next IL
                                    If Val(intVatRecord) > 0 Then
                                        strMBNONEW = Join(ArySplit, ",")
                                        rstS.Fields("Billdetails").Value = strMBNONEW
                                        rstS.Fields("BillType").Value = strToType
                                        rstS.UpdateBatch(AffectEnum.adAffectCurrent)
                                        rstS.UpdateBatch(AffectEnum.adAffectCurrent)
                                    End If
                                    rstS.MoveNext()
                                Loop
                            End If
                            If Not rstS Is Nothing Then
                                If rstS.State = 1 Then rstS.Close()
                            End If
                            rstS = New ADODB.Recordset

                            ' The same chain of side-table deletes and repoints as on the sale
                            ' side, keyed by the purchase-side tags.
                            strSql11 = "Delete * From purrevchargedetail Where sno = '" & strMEInvNO & "' And invtype = '" & strInvtype & "'"
                            rstS.Open(strSql11, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strSql2 = "Update PurchaseLabourDetail Set sno = '" & strNewInvno & "',Type = '" & strMastertbl & "' Where sno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strSql2, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strsql3 = "Update SaleOtherInfo Set Invno = '" & strNewInvno & "',invtype = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And invtype = '" & strInvtype & "'"
                            rstS.Open(strsql3, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strsql4 = "Update Footerdetail Set Mno = '" & strNewInvno & "',Type = '" & strInvtype & "' Where Mno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strsql4, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strsql5 = "Update CompanyOrderbilldetails Set Invno = '" & strNewInvno & "',Type = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strsql5, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                            strSaleNo = stradjType
                            strMEINVNew = strNewBillNo

                            strsql6 = "Update FormD11detail Set Invno = '" & strMEINVNew & "' Where Invno = '" & strSaleNo & "'"
                            rstS.Open(strsql6, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            'Lr$
                            strsql7 = "Update LRdetail Set Invno = '" & strNewInvno & "',Type = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And Type = '" & strInvtype & "'"
                            rstS.Open(strsql7, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strsql8 = "Update RsCollectionDetail Set Invno = '" & strNewInvno & "',Invtype = '" & strMastertbl & "' Where Invno = '" & strMEInvNO & "' And Invtype = '" & strInvtype & "'"
                            rstS.Open(strsql8, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strsql9 = "Update Sdatadetail Set Sno = '" & strNewInvno & "',Stype = '" & strMastertbl & "' Where Sno = '" & strMEInvNO & "' And Stype = '" & strInvtype & "'"
                            rstS.Open(strsql9, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            strsql10 = "Update SizeData Set rno = '" & strNewInvno & "',recordof = '" & strMastertbl & "' Where rno = '" & strMEInvNO & "' And recordof = '" & strInvtype & "'"
                            rstS.Open(strsql10, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                        End If
                    End If
                    ' Key used by the cleanup delete below: the target header table name followed
                    ' directly by the new number.
                    strSNO = strstockajtype2 & strNewInvno
                    ' Cleanup for the sale side runs only when the document was converted. A
                    ' declined FormD11 prompt leaves intQty at 0, so its source rows are kept.
                    If (intType = 1 Or intType = 2) And Val(intQty) > 0 Then
                        rstS = New ADODB.Recordset
                        ' If no detail row was copied under the new number, the new header and
                        ' return rows are deleted, so no empty document remains. This happens, for
                        ' example, when the company filter matched none of the products.
                        strsql11new = "select * from " & strTOuttype & " Where Ltrim(Rtrim(invno)) = '" & strNewInvno.ToString.Trim & "'"
                        rstS.Open(strsql11new, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        intRecCnt = rstS.RecordCount
                        If Val(intRecCnt) = 0 Then
                            If Not rstS Is Nothing Then
                                If rstS.State = 1 Then rstS.Close()
                            End If

                            rstS = New ADODB.Recordset
                            strsql111 = "Delete * From " & strstockajtype2 & " Where LTrim(RTrim(invno)) = '" & strNewInvno.ToString.Trim & "'"
                            rstS.Open(strsql111, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            strsql22 = "Delete * From " & strTOuttype & " Where LTrim(RTrim(invno)) = '" & strNewInvno.ToString.Trim & "'"
                            rstS.Open(strsql22, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            strsql222 = "Delete * From " & strMabTblName & " Where LTrim(RTrim(Creditno)) = '" & strNewInvno.ToString.Trim & "'"
                            rstS.Open(strsql222, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        End If
                        If Not rstS Is Nothing Then
                            If rstS.State = 1 Then rstS.Close()
                        End If
                        rstS = New ADODB.Recordset

                        ' Removes rows whose trimmed, upper-cased Sno equals strSNO, the target
                        ' table name plus the new number.
                        strsql311 = "Delete * From XXX Where UCase(LTrim(RTrim(Sno))) = '" & strSNO.Trim.ToUpper & "'"
                        rstS.Open(strsql311, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        ' The source header, all its detail rows and all its return rows are
                        ' deleted. This includes rows the filter left out of the copy.
                        strsql33 = "Delete * From " & strbilltype & " Where LTrim(RTrim(invno)) = '" & strMEInvNO.Trim & "'"
                        rstS.Open(strsql33, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        strsql333 = "Delete * From " & strstockajtype & " Where LTrim(RTrim(invno)) = '" & strMEInvNO.Trim & "'"
                        rstS.Open(strsql333, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        strsql411 = "Delete * From " & strMBInvno & " Where LTrim(RTrim(Creditno)) = '" & strMEInvNO.Trim & "'"
                        rstS.Open(strsql411, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Else
                        ' Purchase-side cleanup: the same empty-copy check and source deletion,
                        ' keyed by Sno.
                        If intType = 3 Or intType = 4 Then
                            rstS = New ADODB.Recordset
                            strsql55 = "select * from " & strTOuttype & " Where Ltrim(Rtrim(Sno)) = '" & strNewInvno.ToString.Trim & "'"
                            rstS.Open(strsql55, Ocn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            intRecCnt = rstS.RecordCount
                            If Val(intRecCnt) = 0 Then
                                If Not rstS Is Nothing Then
                                    If rstS.State = 1 Then rstS.Close()
                                End If

                                rstS = New ADODB.Recordset
                                strsql444 = "Delete * From " & strstockajtype2 & " Where LTrim(RTrim(Sno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstS.Open(strsql444, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                strsql44 = "Delete * From " & strTOuttype & " Where LTrim(RTrim(Sno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstS.Open(strsql44, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                strsql11new = "Delete * From " & strMabTblName & " Where LTrim(RTrim(Creditno)) = '" & strNewInvno.ToString.Trim & "'"
                                rstS.Open(strsql11new, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            End If
                            If Not rstS Is Nothing Then
                                If rstS.State = 1 Then rstS.Close()
                            End If

                            rstS = New ADODB.Recordset
                            strsql555 = "Delete * From XXX Where UCase(LTrim(RTrim(Sno))) = '" & strSNO.Trim.ToUpper & "'"
                            rstS.Open(strsql555, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            strsql511 = "Delete * From " & strbilltype & " Where LTrim(RTrim(Sno)) = '" & strMEInvNO.Trim & "'"
                            rstS.Open(strsql511, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            strsql511new = "Delete * From " & strstockajtype & " Where LTrim(RTrim(Sno)) = '" & strMEInvNO.Trim & "'"
                            rstS.Open(strsql511new, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            strsql11new = "Delete * From " & strMBInvno & " Where LTrim(RTrim(Creditno)) = '" & strMEInvNO.Trim & "'"
                            rstS.Open(strsql11new, Ocn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        End If
                    End If

                End If
            Next cnt
            ' Shown once after every listed entry has been processed, whether or not any were
            ' converted.
            MsgBox("Invoice Conversion Successful", MsgBoxStyle.Information)
            ' Leaves before the handler label so normal completion does not show an error box.
            Exit Sub
        End With
' Shows the current error text and resumes at the statement after the one that raised it.
Err_Handler:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next

    End Sub

End Module
