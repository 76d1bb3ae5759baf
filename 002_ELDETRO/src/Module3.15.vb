' Runs a label-printing flow for purchase or transfer-in documents. It reads the company's year
' bounds, asks for a date range, then opens SK_FrmCusparty up to three times in order: to pick
' document type, label record and printer type; to pick documents in the range; and, if requested,
' to pick products and a label count. Each pass is read back from the form's grids, where column 1
' equal to 1 marks a ticked row and column 2 holds its key. The keys collected are then handed to
' the PrintLabelPurchase routine that matches the chosen printer type.
Imports ADODB
Imports ELDETRO.PMS
Partial Module Module3

    Public Sub RG_PurchasePrintLebel()
        ' With Resume Next, a failing statement is skipped and the code carries on, so a failed
        ' query leaves the affected variables at their earlier values.
        On Error Resume Next

        Dim a, b, c, e, f, intLoopIndex, MID, MTY, l, m, n, nLeb, MID1, GSTR, T As Object
        Dim con As New ADODB.Connection
        Dim rs As New ADODB.Recordset

        con.Open(ADOStrcnn)

        ' Cursor type 3 is a static cursor. The first company row supplies the default range in
        ' cdt1 and cdt2.
        rs.Open("SELECT yearfrom, yearto,prefix From company", con, 3, -1)
        cdt1 = rs.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs.Fields("yearto").Value
        cdt1.AddDays(+1)
        rs.Close()

        Get_Dialog(0, 0, 0, 0, "report.date-range", "")

        ' Month-first text matches the #...# date literals put into the SQL below; for example, 5
        ' April is written as 04/05 followed by the year.
        b = Format(cdt1, "MM/dd/yyyy")
        c = Format(cdt2, "MM/dd/yyyy")

        e = cdt1
        f = cdt2

        ' Populates the chooser form. The code below reads MSHFlexGrid1 as the PURCHASE/TRANSFERIN
        ' list, MSHFlexGrid2 as the LABEL records and MSHFlexGrid3 as the printer numbers 1 to 6.
        Call Sk_LoadCusparty("|SL|PURCHASE,TRANSFERIN", 1, "SELECT TYPE", "4000", "1", 2, con, 0, "",
                             "BarCode Lavel Print", "select recordname from distributionparameter where recordname like 'LABEL%' order by recordname", 0,
                             "SELECT PRINT RECORD", "4000", "1", 2, con, "|SL|1,2,3,4,5,6", 1, "Printer", "2000", "1", 2, con,
                             Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0,
                             False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
                             Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' A grid that holds only its header row leaves nothing to choose, so nothing is printed.
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        Dim NlebNo As Integer

        ' When Check1 is ticked, the barcode report path is taken instead of the label path.
        If (My.Forms.SK_FrmCusparty.Check1.Checked = True) Then

            My.Forms.SK_FrmCusparty.Close()
            Call RG_PurchaseBarCodePrint("BarCodePrint.rpt", False)
            My.Forms.SK_FrmCusparty.Close()

            Exit Sub


        Else

            Dim rsprint As New Recordset
            ' Guards the label path: without any LABEL record there is nothing to seek later.
            rsprint.Open("select recordname from distributionparameter where recordname like 'LABEL%' order by recordname", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rsprint.RecordCount = 0 Then
                MsgBox("Print Record Not Selected")
                Exit Sub
            End If


            ' Only the first ticked label record is kept in MID; any later ticks are ignored.
            For intLoopIndex = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If My.Forms.SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(intLoopIndex, 1) = 1 Then
                    If MID = "" Then MID = (My.Forms.SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(intLoopIndex, 2))
                End If
            Next

            If MID = "" Then
                MsgBox("No Selection")
                Exit Sub
            End If



            ' MTY takes the first ticked printer number. If no row is ticked, MTY stays empty and
            ' the dispatch below falls through to its last branch.
            For intLoopIndex = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid3.Rows - 1
                If My.Forms.SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(intLoopIndex, 1) = 1 Then
                    If MTY = "" Then MTY = (My.Forms.SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(intLoopIndex, 2))
                End If
            Next

            ' Row 1 of the type grid is PURCHASE, so its tick selects the purchase query.
            ' Otherwise the transfer-in query is used.
            If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
                ' Returns one row per purchase with billed plus free quantity summed. VAL sorts
                ' the numbers by value, so 9 comes before 10. nLeb "1" records which source was
                ' used.
                a = "SELECT purchase.sno, purchase.sdate, party.pname, purchase.noitem, (sum(purchasedetail.qtybilled) +sum(purchasedetail.qtyfree)) as Qty " _
      & "FROM (purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN party ON purchase.pcode = party.pcode " _
      & "WHERE purchase.sdate between #" & b & "# and #" & c & "# " _
        & "group by purchase.sno, purchase.sdate, party.pname, purchase.noitem ORDER BY VAL(purchase.sno)"
                nLeb = "1"

            Else

                ' Same shape as the purchase query but over transferin. nLeb "2" marks this source
                ' for the product query and the print routines.
                a = "SELECT transferin.sno, transferin.sdate, party.pname, transferin.noitem, (sum(transferindetail.qtybilled) +sum(transferindetail.qtyfree)) as Qty " _
                    & "FROM (transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN party ON transferin.pcode = party.pcode " _
                    & "WHERE transferin.sdate between #" & b & "# and #" & c & "# " _
                & "group by transferin.sno, transferin.sdate, party.pname, transferin.noitem ORDER BY VAL(transferin.sno)"

                nLeb = "2"

            End If

            My.Forms.SK_FrmCusparty.Close()

            ' l holds the column captions, m a flag per column and n the column widths. All three
            ' must list five entries to match the query's columns.
            l = "SNO,SDATE,SUPPLIER,T.ITEM,T.QTY"
            m = "1,1,1,1,1"
            n = "700,1300,3500,1000,1000"

            Sk_LoadCusparty(a, 0, l, n, m, 1, con, 1, "", "SHOW PRODUCT SELECTION",
                            Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                            Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing,
                            "", 0, 0, 0, 0, 0, 0, 0,
                            False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
                            Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

            If My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

            Dim ll As Boolean
            ll = False
            ' Check1 is captured here because the form is closed before the flag is needed.
            ll = My.Forms.SK_FrmCusparty.Check1.Checked


            ' Builds a quoted list for SQL IN. For example, ticking documents 12 and 15 gives
            ' '12','15'.
            For intLoopIndex = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 1) = 1 Then
                    If MID1 = "" Then
                        MID1 = "'" & (My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)) & "'"
                    Else
                        MID1 = MID1 & ",'" & (My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)) & "'"
                    End If
                End If
            Next

            ' When no document is ticked, every listed document is used.
            If MID1 = "" Then
                For intLoopIndex = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If MID1 = "" Then
                        MID1 = "'" & (My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)) & "'"
                    Else
                        MID1 = MID1 & ",'" & (My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)) & "'"
                    End If
                Next
            End If

            ' "''" results when the only row taken has an empty key.
            If MID1 = "''" Then
                MsgBox("No Record Found ! Please Check The Report ", MsgBoxStyle.Information)
                Exit Sub
            End If

            My.Forms.SK_FrmCusparty.Close()


            ' The product pass runs only when Check1 was ticked on the document form. Otherwise
            ' GSTR stays empty and NlebNo stays 0.
            If ll = True Then


                If nLeb = 1 Then
                    ' Lists only products that appear in the chosen documents' detail rows. Str
                    ' gives positive numbers a leading space, so packs 10 and 1 show as " 10 X
                    ' 1".
                    T = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing from Product where pno1 in (select distinct pno1 from purchasedetail where sno in (" & MID1 & ")) order by pname"
                Else
                    T = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing from Product where pno1 in (select distinct pno1 from transferindetail where sno in (" & MID1 & ")) order by pname"
                End If
                l = "PNO1,PRODUCT NAME,GROUPNAME,MANUFACTURE,PACKING"
                m = "1,1,1,1,1"
                n = "800,2500,2000,2000,2000"
                My.Forms.SK_FrmCusparty.Close()
                Sk_LoadCusparty(T, 0, l, n, m, 1, con, 1, "ENTER PRODUCT QTY TO PRINT", "",
                                Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing,
                                "", 0, 0, 0, 0, 0, 0, 0,
                                False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
                                Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

                If My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


                ' GSTR is an unquoted comma list of the ticked pno1 values.
                For intLoopIndex = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 1) = 1 Then
                        If GSTR = "" Then
                            GSTR = My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)
                        Else
                            GSTR = GSTR & "," & My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)
                        End If
                    End If
                Next

                If MID1 = "" Then
                    For intLoopIndex = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If GSTR = "" Then
                            GSTR = My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)
                        Else
                            GSTR = GSTR & "," & My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(intLoopIndex, 2)
                        End If
                    Next
                End If

                ' Int drops the fraction, so "3.7" becomes 3. An empty box leaves NlebNo at 0.
                If My.Forms.SK_FrmCusparty.Text1.Text <> "" Then
                    NlebNo = Int(My.Forms.SK_FrmCusparty.Text1.Text)
                End If
            End If

            My.Forms.SK_FrmCusparty.Close()


            ' Positions Mytable900 on the chosen label record, so that the type-3 branch can read
            ' its printmidstyle field.
            Mytable900.Index = "distributionparameter1"
            Mytable900.Seek("=", MID)
            MenuDisp = 10001

            ' Printer type 1 maps to 4444, 2 to 203, 3 to 301_Batch when printmidstyle is 0 and
            ' otherwise 301, 4 to 302, 5 to 305 and 6 to 306. Any other value uses 4444. Each
            ' routine receives the same five values.
            If MTY = 1 Then
                PrintLabelPurchase4444(MID, MID1, GSTR, nLeb, NlebNo)
            ElseIf MTY = 2 Then
                PrintLabelPurchase203(MID, MID1, GSTR, nLeb, NlebNo)
            ElseIf MTY = 3 Then
                If Mytable900.Fields("printmidstyle").Value = 0 Then
                    PrintLabelPurchase301_Batch(MID, MID1, GSTR, nLeb, NlebNo)
                Else
                    PrintLabelPurchase301(MID, MID1, GSTR, nLeb, NlebNo)
                End If

            ElseIf MTY = 4 Then
                PrintLabelPurchase302(MID, MID1, GSTR, nLeb, NlebNo)
            ElseIf MTY = 5 Then
                PrintLabelPurchase305(MID, MID1, GSTR, nLeb, NlebNo)
            ElseIf MTY = 6 Then
                PrintLabelPurchase306(MID, MID1, GSTR, nLeb, NlebNo)
            Else
                PrintLabelPurchase4444(MID, MID1, GSTR, nLeb, NlebNo)
            End If

        End If

        Exit Sub
' Shows the error text and resumes at the statement after the one that failed.
err_Renamed:
        MsgBox(Err.Description)
        Resume Next
    End Sub

End Module
