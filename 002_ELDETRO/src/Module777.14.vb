' Creates money receipts in bulk from pending quotations. dmCreateMoneyReceiptWithBulkInQuotation
' lists quotations in a chosen date range that have no PartyJrlNo and a positive gross, and lets
' the user tick rows. It passes each ticked row's number, date, gross and party code in a
' dictionary to MoneyReceiptQuotationFormAdd_Bulk. That function takes a new receipt number,
' writes the receipt header and a credit and debit line, updates both parties' totals, and then
' stamps the quotation so it leaves the pending list. The caller gathers the returned numbers into
' a text report, saves it and opens it; both functions work through the shared recordsets and
' connections held in pms.
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports Microsoft.Vbe.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports System.IO
Partial Module Module777
    ''' <summary>
    ''' Builds one receipt for one quotation and returns its receipt number, or "" when gross is not
    ''' above zero. Under On Error Resume Next every failing statement is skipped and the next one
    ''' runs, so a failed write does not stop the later writes.
    ''' </summary>
    Public Function MoneyReceiptQuotationFormAdd_Bulk(args As Dictionary(Of String, Object), ByVal asfrm As Object) As String
        On Error Resume Next
        Dim asDate As Object
        Dim asPartyAmt As Double
        Dim asPcode As Integer
        Dim asNarration As String = String.Empty
        Dim asQuery As String = String.Empty
        Dim adjAmount As Double
        Dim asType As String
        Dim asInvtype As String
        Dim AStemp As Integer
        Dim AStemp12_Dbms As Access.Dao.Recordset
        Dim AStemp1 As Object
        Dim AStemp2 As Object
        Dim ASSNo As String = String.Empty
        Dim asGross As Double
        Dim asNoOfItem As Integer = 0
        Dim asFreeItem As Integer = 0
        Dim asBlank As Integer = 0
        Dim asReturnValue As String = String.Empty
        ' Seek calls further down depend on these indexes being set; party1 is set again before
        ' each Seek on Mytable3.
        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"
        ' The caller's dictionary already holds these keys, so these Add calls raise and are
        ' passed over, and the caller's values stay in place.
        args.Add("gross", "")
        args.Add("invno", "")
        args.Add("Text56", "")
        args.Add("qdate", "")
        args.Add("pcode", "")

        asGross = Val(args.Item("gross"))

        ' Val turns the grid text into a number, so "1500.00" gives 1500 and an empty or
        ' non-numeric value gives 0, which returns "" with nothing written.
        If Val(args.Item("gross")) <= 0 Then
            Return ""
        Else
            Dim adogetsno As ADODB.Recordset
            Dim asImportStr As String
            asGross = Val(args.Item("gross"))
            asPartyAmt = Val(args.Item("gross"))
            Dim asImportSno As String
            asImportSno = args.Item("invno").ToString.Trim
            adogetsno = New ADODB.Recordset
            asImportStr = ""
            ' Single quotes in the quotation number are doubled so the value stays inside the SQL
            ' string literal.
            asImportStr = "select * from quotation where invno ='" & Replace(LTrim(asImportSno), "'", "''") & "'"
            adogetsno.Open(asImportStr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            If adogetsno.RecordCount > 0 Then
                adogetsno.MoveFirst()
                ASSNo = adogetsno.Fields("PartyJrlNo").Value
            End If

            asDate = ""

            pms.mytable9.Index = "money1"

            Dim objgbl As pmsEssGbNetAll
            objgbl = New pmsEssGbNetAll
            ' Main gets the connection strings and login context before any JK_ call is made on
            ' the same object.
            objgbl.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, Module1.RunFromNode, pms.NOMISSINGINVONCLIENT)

            Dim txtMultiSerialNo As New System.Windows.Forms.TextBox
            ' The series lookup is keyed on today's date and on the mno and mdate fields of
            ' [money]; the number it produces is read back from the text box below.
            objgbl.JK_NewMultiSeriesNo_All(txtMultiSerialNo, "", VB.Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asfrm.Handle.ToInt32(), 1)

            Dim asString4 As String
            asString4 = txtMultiSerialNo.Text
            ' The number is accepted straight away, before the receipt row exists.
            objgbl.JK_AcceptAll(txtMultiSerialNo.Text, "[money]", asfrm.Handle.ToInt32())

            AStemp1 = asString4.ToString.Trim

            ' asReturnValue is always empty at this point, so it simply becomes the new receipt
            ' number.
            If asReturnValue = "" Then
                asReturnValue = AStemp1
            Else
                asReturnValue = asReturnValue & " :  " & AStemp1
            End If


            asImportSno = args.Item("invno").ToString.Trim
            ' When Text56 is above zero, numberd is the highest existing numberd plus one, so a
            ' maximum of 41 gives 42. The bulk caller passes "0", so bulk receipts get numberd 0.
            If Val(args.Item("Text56")) > 0 Then

                asImportStr = ""
                asImportStr = "select max(money.numberd) as numd from money"

                AStemp12_Dbms = pms.Db.OpenRecordset(asImportStr, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


                If CType(AStemp12_Dbms.Fields("numd").Value, Object) > 0 Then
                    AStemp = CType(AStemp12_Dbms.Fields("numd").Value, Object) + 1
                Else
                    AStemp = 1
                End If

            Else
                AStemp = 0
            End If

            ' The header row stays pending from here until Update further down. The ledger lines
            ' and party totals are written to other recordsets in between.
            pms.mytable9.AddNew()

            pms.mytable9.Fields("mno").Value = CType(AStemp1, Object)
            ' csno keeps the numeric value of the receipt number; Val reads leading digits, so
            ' "125" stores 125.
            pms.mytable9.Fields("csno").Value = Val(CType(AStemp1, String))
            pms.mytable9.Fields("numberd").Value = AStemp


            asNoOfItem = 0
            asFreeItem = 0

            pms.mytable9.Fields("mop").Value = "C"
            ' qdate is the grid's dd/MM/yy date text, converted with CDate; the same conversion is
            ' used for both ledger lines.
            pms.mytable9.Fields("mdate").Value = CDate(args.Item("qdate"))
            pms.mytable9.Fields("noofitem").Value = 2
            ' This narration is set again below, once the remarks have been checked for null.
            pms.mytable9.Fields("narration").Value = pms.Mytable327.Fields("moneyremarks").Value

            pms.mytable9.Fields("fromwhere").Value = 3

            'Party SELECTION BEGIN
            asPcode = args.Item("pcode")

            pms.Mytable3.Index = "party1"
            pms.Mytable3.Seek("=", Val(asPcode))


            ' The credit line and the party's credit total are written only when the party is
            ' found; the debit side below is written either way.
            If pms.Mytable3.NoMatch = False Then

                pms.Mytable10.AddNew()
                pms.Mytable10.Fields("mno").Value = CType(AStemp1, Object)
                pms.Mytable10.Fields("acctype").Value = "Cr"
                pms.Mytable10.Fields("pcode").Value = Val(CType(pms.Mytable3.Fields("pcode").Value, Object))
                ' The credit line and the debit line both carry the full gross, so the two lines
                ' balance.
                pms.Mytable10.Fields("cramount").Value = asPartyAmt
                pms.Mytable10.Fields("mdate").Value = CDate(args.Item("qdate"))
                pms.Mytable10.Update(1)

                pms.Mytable3.Edit()
                ' The party's running credit grows by the gross, for example from 2000 plus 1500
                ' to 3500.
                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + asGross
                pms.Mytable3.Update(1)
            End If
            'Party SELECTION END  




            pms.Mytable10.AddNew()
            ' The debit line always goes to party code 1 under the same receipt number as the
            ' credit line.
            pms.Mytable10.Fields("mno").Value = CType(AStemp1, Object)
            pms.Mytable10.Fields("acctype").Value = "Dr"
            pms.Mytable10.Fields("pcode").Value = 1
            pms.Mytable10.Fields("dramount").Value = asPartyAmt
            pms.Mytable10.Fields("mdate").Value = CDate(args.Item("qdate"))
            pms.Mytable10.Update(1)




            pms.Mytable3.Index = "party1"
            ' The running debit of party 1 is raised by the same amount that was credited to the
            ' customer.
            pms.Mytable3.Seek("=", 1)

            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + asPartyAmt
                pms.Mytable3.Update(1)
            End If

            Dim asString9 As String
            asString9 = String.Empty
            ' A null remark would break ToString, so it is mapped to "" first.
            If Not IsDBNull(pms.Mytable327.Fields("moneyremarks").Value) Then
                asString9 = pms.Mytable327.Fields("moneyremarks").Value.ToString.Trim
            Else
                asString9 = ""
            End If

            ' Trimmed remarks win; otherwise the narration names the source quotation, so an empty
            ' remark with invno Q12 gives "FROM Quotation:Q12".
            If asString9 <> "" Then
                pms.mytable9.Fields("narration").Value = asString9
            Else
                pms.mytable9.Fields("narration").Value = "FROM Quotation:" & asImportSno
            End If
            ' noofitem records the two ledger lines written above.
            asNoOfItem = 2

            pms.mytable9.Fields("noofitem").Value = asNoOfItem

            If asFreeItem = 0 Then
                ' Saving the header here completes the receipt that AddNew opened.
                pms.mytable9.Update(1)

                ' Writing the receipt number into PartyJrlNo removes the quotation from the grid
                ' query's pending filter, so a later run does not bill it again. invoicetype is
                ' set to 1 at the same time.
                asQuery = "update quotation set PartyJrlNo='" & Replace(CStr(AStemp1), "'", "''") & "',invoicetype=1 where invno='" & Replace(asImportSno, "'", "''") & "'"
                pms.G_Con.Execute(asQuery)

            ElseIf asFreeItem = 1 Then
                pms.mytable9.Delete()


                asQuery = "delete * moneydetail where mno='" & Replace(CStr(AStemp1), "'", "''") & "'"
                pms.G_Con.Execute(asQuery)

                asQuery = "update quotation set PartyJrlNo='' where invno='" & Replace(asImportSno, "'", "''") & "'"
                pms.G_Con.Execute(asQuery)


                objgbl.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, Module1.RunFromNode, pms.NOMISSINGINVONCLIENT)

                objgbl.JK_DeleteAll(AStemp1, "[money]", asfrm.Handle.ToInt32())

                objgbl.JK_RejectAll(AStemp1, "[money]", asfrm.Handle.ToInt32, 1)

            End If


            ' Runs after the receipt is saved, passing the new receipt number as both of its first
            ' two arguments.
            Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(AStemp1, AStemp1, "mno", "", "[money]", pms.G_Con)


            AStemp1 = Nothing
            adjAmount = Nothing
            asPcode = Nothing
            asQuery = Nothing
            AStemp = Nothing
            AStemp12_Dbms = Nothing
            AStemp2 = Nothing
            asDate = Nothing
            asImportSno = Nothing
            asPartyAmt = Nothing
            asNoOfItem = Nothing
            asFreeItem = Nothing
            asBlank = Nothing
            asString9 = Nothing
            adogetsno = Nothing

        End If

        ' The caller treats any non-empty result as a created receipt and counts it.
        Return asReturnValue
    End Function

    ''' <summary>
    ''' Drives the bulk run: date range, selection grid, one receipt per ticked row, then a text
    ''' report. It returns Nothing.
    ''' </summary>
    Public Function dmCreateMoneyReceiptWithBulkInQuotation(ByVal asfrm As Object)
        On Error Resume Next
        Dim objIBMB As Object
        Dim asQuery As String = String.Empty

        Dim asQueryGrid As String = String.Empty
        Dim asColList As String = String.Empty
        Dim asColWidth As String = String.Empty
        Dim asColformat As String = String.Empty
        Dim asColQRO As String = String.Empty
        Dim asColMRO As String = String.Empty
        Dim asColSRO As String = String.Empty

        ' Each quantity column adds free units to the ordered quantity, so 10 plus 2 free shows
        ' 12.
        asColQRO = "(QuotationDetail.quantity+QuotationDetail.freequantity) As QQty"
        asColMRO = "(orderindetail.quantity+orderindetail.Free) as qty1"

        asColSRO = "(orderindetail.quantity+orderindetail.Free) as qty2"


        ' The date range picked here is expected in pms.cdt1 and pms.cdt2, which bound the query
        ' below.
        Module2.Get_Dialog(0, 0, 0, 0, "report.date-range", "")

        Dim AllPendingQuotation As Integer = 0, UnCheckci As Integer = 0
        ' Only quotations with a positive gross and no PartyJrlNo are listed, in series then CSNO
        ' order. Order and SRO columns come from left joins, so quotations without an order still
        ' appear.
        asQueryGrid = "Select  Quotation.invno, Format(Quotation.invdate,'dd/MM/yy')," & asColQRO & ", product.pname,party.pname,party.prefby,orderin.refno,format(orderin.validdate,'dd/MM/yy')," & asColMRO & ", Quotationdetail.godownname, Format(Quotation.gross,'########0.00') As Gross," & _
            "Quotation.Remarks,orderin.sno,format(orderin.date,'dd/MM/yy') as odate," & asColSRO & ", party.pcode FROM ((((Quotation INNER JOIN Quotationdetail on quotation.INVNO=Quotationdetail.INVNO)  " & _
            "LEFT JOIN product ON Quotationdetail.pno1 = product.pno1) LEFT JOIN party ON Quotation.pcode = party.pcode)Left JOIN ORDERIN ON VAL(IIF(QUOTATION.ORDERNO Is NULL, 0, QUOTATION.ORDERNO))=ORDERIN.SNO) " & _
            "LEFT JOIN ORDERINDETAIL ON ORDERIN.SNO=ORDERINDETAIL.SNO  " & _
            "WHERE (Quotation.invdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "#) and  (PartyJrlNo Is null Or PartyJrlNo='') and (Quotation.gross > 0) " & _
             "  order by Quotation.SeriesName,Quotation.CSNO Asc"

        ' The titles, widths and format codes are matched to the select list by position, 16
        ' entries each.
        asColList = "QRO NO,QRO DT,QRO QT,PRODUCT,PARTY,REF NO,MRO NO,MRO DT,MRO QT,GODOWN,GROSS,REMARKS,SRO NO,SRO DT,SRO QT,PCODE"
        asColWidth = "1100,1100,1100,3000,3000,1100,1050,1100,1100,1200,1100,1500,550,1100,1100,1"
        asColformat = "1,1,7,1,1,7,1,1,7,7,7,7,7,1,1,1"

        Sk_ModCusparty.Sk_LoadCusparty(asQueryGrid, UnCheckci, asColList, asColWidth, asColformat, 1, pms.G_Con, 1, "pms_quotation.mdi", "1", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "CreateMoneyReceiptWithBulk", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' An unticked cbCheckReject ends the run and closes the grid form.
        If SK_FrmCusparty.cbCheckReject.CheckState = 0 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If

        ' One row means only the header row, so there is nothing to choose.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If


        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If

        Dim AStemp As Integer
        Dim AStemp1 As String

        ' Looks for any row with column 1 equal to 1, which marks a ticked row; the first one
        ' found is enough.
        For AStemp = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp, 1) = 1 Then
                AllPendingQuotation = 5
                Exit For
            End If
        Next AStemp

        If AllPendingQuotation = 0 Then
            MsgBox("Please Select atleast One Quotation Invoice.", MsgBoxStyle.Information)
            SK_FrmCusparty.Close()
            Exit Function
        End If

        Dim asImportSno As String = String.Empty
        Dim asMReceiptNo As String = String.Empty

        Dim args As Dictionary(Of String, Object)
        Dim asFinalResult As String = String.Empty
        Dim asCreatedResult As String = String.Empty
        Dim Kcount As Integer
        Kcount = 0


        asFinalResult = "------------------------------------------" & vbCrLf & "QRO NO.   M.Receipt No.   Date   Gross Amt" & vbCrLf & "=========================================="
        Dim AStemp2 As Integer
        For AStemp2 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' AllPendingQuotation is 5 at this point, so only ticked rows are processed.
            If AllPendingQuotation = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 1) = 1 Then
                asImportSno = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 2)

                args = New Dictionary(Of String, Object)
                ' Grid columns are read by position: 2 is the quotation number, 3 its date, 12 the
                ' gross and 17 the party code. Reordering the select list means changing these
                ' indexes.
                args.Add("gross", SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 12))
                args.Add("invno", asImportSno)
                ' Text56 "0" makes the receipt's numberd 0.
                args.Add("Text56", "0")
                args.Add("qdate", SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 3))
                args.Add("pcode", SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 17))

                asMReceiptNo = MoneyReceiptQuotationFormAdd_Bulk(args, asfrm)
                If asMReceiptNo <> "" Then
                    ' Padding lines up the report columns under the header, with a quotation
                    ' number in 10 characters and a receipt number in 16.
                    asCreatedResult = asImportSno.PadRight(10) & "   " &
                    asMReceiptNo.PadRight(16) & "   " &
                    SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 3) & "   " & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(AStemp2, 12)


                    If AStemp1 = "" Then
                        AStemp1 = asCreatedResult
                    Else
                        AStemp1 = AStemp1 & vbCrLf & asCreatedResult
                    End If
                    ' Kcount counts only receipts whose call returned a number.
                    Kcount += 1
                End If

            End If
        Next AStemp2


        Dim asBillDel As String
        asBillDel = "==========================================" & vbCrLf & "Total Money Receipt:  " & Kcount & vbCrLf & "------------------------------------------"

        MessageBox.Show("Money receipt created successfully, Please see notepad file for Money receipt no.")

        ' The report has a title, the column header, one line per receipt and a footer with the
        ' total count.
        System.IO.File.WriteAllText("pmsQuotationMreceiptReport.txt", "########  Quotation Money Receipt List  ########" + vbCrLf + vbCrLf + asFinalResult + vbCrLf + AStemp1 + vbCrLf + asBillDel)
        System.Diagnostics.Process.Start(System.Windows.Forms.Application.StartupPath & "\pmsQuotationMreceiptReport.txt")

        asQuery = Nothing
        asQueryGrid = Nothing
        asColList = Nothing
        asColWidth = Nothing
        asColformat = Nothing
        asColQRO = Nothing
        asColMRO = Nothing
        asColSRO = Nothing

        AllPendingQuotation = Nothing
        UnCheckci = Nothing

        AStemp = Nothing
        AStemp1 = Nothing
        AStemp2 = Nothing
        objIBMB = Nothing
        Return Nothing
    End Function
End Module
