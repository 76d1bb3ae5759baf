' Posts a two-line journal for a stock transfer's amount: a debit to the party whose account type
' is 10 (or to code 10) and a credit to the party code typed on the form. Each line also adds to
' that party's running debit or credit total. The button caption and tag decide the mode: draw a
' new journal number, rewrite the journal linked from the StockTransfer row, or reverse and remove
' it. The header, detail and party recordsets on pms keep their position and AddNew or Edit state
' between steps. So the header is opened before its fields are set and is updated only after both
' detail lines are written.
Imports System.Security.Cryptography
Imports Microsoft.Vbe.Interop.Forms
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop
Imports System.Data.Odbc
Imports MSHierarchicalFlexGridLib
Imports MONTHCALENDARXLibCtl
Imports adodb
Imports PmsGuidSourceNet4v2
Imports TaskInterfaceNet4V2
Imports PmsEssReportNet4v2
Imports PmsEssReport2Net4v2
Imports PmsEssacNet4v2


Partial Module Stra
    '27-Feb-08
    Sub JournalReceiptStockTransferFormAddDAO(ByRef myform As strans, Optional ByRef asTag As String = "", Optional ByRef frm As Object = Nothing)
        ' Any failing statement is skipped and the rest still run, so one bad value, such as a
        ' date that will not parse, can leave a partly written journal.
        On Error Resume Next

        Dim JournalNumber As String = String.Empty
        Dim TempSeriesNo As String = String.Empty
        Dim lrp As Integer
        Dim Amount As Double
        Dim tempAcc As String = String.Empty
        Dim InsertFlag As String = String.Empty
        Dim MyDeptCode As Integer, MyCustCode As Integer
        Dim Rsjrnl As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sqlStr As String = String.Empty
        Dim JCode As String = String.Empty
        Dim Rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim i As Integer
        Dim TransferNo As Integer
        Dim Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ls2000 As String = String.Empty
        Dim dt As String = String.Empty
        Dim cm As String = String.Empty
        ls2000 = My.Computer.Name
        Dim AmountJ As Double = 0.0#


        ' Val returns 0 for blank or non-numeric text, so both of the checks below stop the
        ' routine before any table is touched.
        lrp = Val(myform.txtlrpcode.Text)

        AmountJ = Val(myform.LblAmount.Text)
        If AmountJ <= 0 Then Exit Sub

        If lrp <= 0 Then
            Exit Sub
        Else
            Dim a As Integer = 0
            Dim InsertFl1 As Integer = 0
            ' Party seeks below match on pcode through this index, both for reversing old lines
            ' and for posting new ones.
            pms.Mytable3.Index = "party1"
            pms.Mytable5.Index = "sale1"
            Dim RSrProGst As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim RSsql64 As String = String.Empty
            ' Only the pcode1 of the first row returned is used as the debit party.
            RSsql64 = "select last(pcode) as pcode1,pname from party where accounttype=10 group by pcode,pname"
            RSrProGst = pms.Db.OpenRecordset(RSsql64, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            RSsql64 = Nothing
            Dim GstPcode As Integer = 0
            If RSrProGst.RecordCount > 0 Then
                RSrProGst.MoveFirst()
                GstPcode = Val(RSrProGst.Fields("pcode1").Value)
            End If
            ' With no party of account type 10, the debit goes to party code 10.
            If Val(GstPcode) = 0 Then
                GstPcode = 10
            End If

            ' A new transfer draws the next journal number from the series helper and accepts it,
            ' then opens a blank header with csno set to the numeric part. For example, number
            ' 1045 gives csno 1045.
            If myform.Command2.Text = "&Accept" And asTag = "" Then
                pms.mytable888.Index = "journal1"

                Dim objGstAll As pmsEssGbNetAll = New pmsEssGbNetAll()
                objGstAll.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, Module1.RunFromNode, pms.NOMISSINGINVONCLIENT)
                Dim txt1 As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
                objGstAll.JK_NewMultiSeriesNo_All(txt1, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno",
                                              "mdate", False, 0, myform.Handle.ToInt32, 1)
                TempSeriesNo = txt1.Text
                objGstAll.JK_AcceptAll(txt1.Text, "[journal]", myform.Handle.ToInt32)
                JournalNumber = TempSeriesNo
                TransferNo = myform.txttno.Text.Trim
                MyCustCode = 0
                pms.mytable888.AddNew()
                pms.mytable888.Fields("mno").Value = JournalNumber
                pms.mytable888.Fields("csno").Value = Val(JournalNumber)
                pms.mytable888.Fields("numberd").Value = MyCustCode

                a = 0
                InsertFl1 = 0
                cm = myform.txttno.Text.Trim

            ElseIf myform.Command2.Text = "&Modify" And asTag = "" Then
                cm = myform.txttno.Text.Trim
                TransferNo = myform.txttno.Text.Trim
                a = 1
                InsertFl1 = 0
            ElseIf myform.Command2.Text = "&Modify" And asTag = "DELETE" Then
                cm = myform.txttno.Text.Trim
                TransferNo = myform.txttno.Text.Trim
                a = 1
                InsertFl1 = 1
            End If

            ' For a new journal the header is already on its AddNew record, so there is nothing to
            ' look up.
            If a = 0 Then

            Else
                ' The journal number is taken from the transfer's SalesManJrlNo link. A transfer
                ' with no row falls back to "0", which normally finds no header and so gets a
                ' fresh journal below.
                Rs = pms.Db.OpenRecordset("select SalesManJrlNo from [StockTransfer] where TransferNo =" & Val(cm) & "",
                                      Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If Rs.RecordCount > 0 Then
                    Rs.MoveFirst()
                    JournalNumber = Rs.Fields("SalesManJrlNo").Value
                Else
                    JournalNumber = 0
                End If
                If InsertFl1 = 1 Then
                End If
                pms.mytable888.Index = "journal1"
                pms.mytable888.Seek("=", JournalNumber)

                If pms.mytable888.NoMatch = False Then
                    ' The header is put in Edit mode so the field assignments after this block
                    ' overwrite the old values.
                    pms.mytable888.Edit()

                    Rsjrnl = pms.Db.OpenRecordset(
                        "select journaldetail.* from journaldetail where mno ='" & Replace(JournalNumber.Trim, "'", "''") & "'",
                        Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If Rsjrnl.RecordCount > 0 Then
                        Rsjrnl.MoveFirst()
                        While Rsjrnl.EOF = False
                            ' Each old detail line is undone against its party totals and then
                            ' deleted. For example, an old Dr 400 to party 10 takes 400 off that
                            ' party's debit before the new 500 is added back.
                            pms.Mytable3.Seek("=", Val(Rsjrnl.Fields("pcode").Value))
                            If pms.Mytable3.NoMatch = False Then
                                pms.Mytable3.Edit()
                                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - Rsjrnl.Fields("dramount").Value
                                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - Rsjrnl.Fields("cramount").Value
                                pms.Mytable3.Update()
                            End If
                            Rsjrnl.Delete()
                            Rsjrnl.MoveNext()
                        End While

                        ' Deletion finishes here: the header is deleted by SQL and the number is
                        ' released from the series. Because this sits inside the RecordCount
                        ' check, a journal with no detail lines falls through to the posting code.
                        If InsertFl1 = 1 Then
                            pms.mytable888.Update()
                            sqlStr = "delete * from journal where mno='" & Replace(JournalNumber, "'", "''") & "'"
                            pms.Db.Execute(sqlStr)
                            Dim objGstAll As pmsEssGbNetAll = New pmsEssGbNetAll()
                            objGstAll.JK_DeleteAll(JournalNumber, "[journal]", myform.Handle.ToInt32)
                            objGstAll.JK_RejectAll(JournalNumber, "[journal]", myform.Handle.ToInt32, 0, Nothing)
                            SK_CheckMultiStrSno_No(JournalNumber, JournalNumber, "mno", "", "journal", pms.G_Con)
                            Exit Sub
                        End If
                    End If
                Else
                    ' A linked journal number with no header is treated as new: a fresh number is
                    ' drawn and a header added, as in the Accept path.
                    pms.mytable888.Index = "journal1"
                    Dim txt1 As pmsEssGbNetAll = New pmsEssGbNetAll()
                    txt1.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, Module1.RunFromNode, pms.NOMISSINGINVONCLIENT)
                    Dim txt As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
                    txt1.JK_NewMultiSeriesNo_All(txt, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno",
                                                 "mdate", False, 0, myform.Handle.ToInt32, 1)
                    TempSeriesNo = txt.Text
                    txt1.JK_AcceptAll(txt.Text, "[journal]", myform.Handle.ToInt32)
                    JournalNumber = TempSeriesNo
                    MyCustCode = 0
                    TransferNo = myform.txttno.Text.Trim

                    pms.mytable888.AddNew()
                    pms.mytable888.Fields("mno").Value = JournalNumber
                    pms.mytable888.Fields("csno").Value = Val(JournalNumber)
                    pms.mytable888.Fields("numberd").Value = MyCustCode

                End If
            End If

            ' The header is dated from the form's date box; noofitem is always 2 because exactly
            ' one debit and one credit line are written.
            pms.mytable888.Fields("mdate").Value = CDate(myform.MaskEdBox1.Text)
            pms.mytable888.Fields("noofitem").Value = 2
            pms.mytable888.Fields("narration").Value = "FROM GODOWN TRANSFER NO: " & TransferNo

            pms.mytable888.Fields("fromwhere").Value = 0
            pms.mytable888.Fields("mop").Value = "C"

            If lrp <= 0 Then
                Exit Sub
            End If

            MyDeptCode = lrp

            'Debit entry mytable,mytable889-----
            pms.Mytable3.Seek("=", Val(GstPcode))
            ' The debit line and the party's debit total are written only when the debit party
            ' exists, while the credit line below is always written.
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable889.AddNew()
                pms.Mytable889.Fields("mno").Value = JournalNumber
                pms.Mytable889.Fields("acctype").Value = "Dr"
                pms.Mytable889.Fields("pcode").Value = Val(GstPcode)
                pms.Mytable889.Fields("Dramount").Value = Val(AmountJ)
                pms.Mytable889.Fields("mdate").Value = CDate(myform.MaskEdBox1.Text)
                pms.Mytable889.Update()
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(AmountJ)
                pms.Mytable3.Update()
            End If

            'Credit entry mytable,mytable889------
            pms.Mytable889.AddNew()
            ' Example: amount 500 with form party 25 writes Cr 500 to party 25 and adds 500 to its
            ' credit total.
            pms.Mytable889.Fields("mno").Value = JournalNumber
            pms.Mytable889.Fields("acctype").Value = "Cr"
            pms.Mytable889.Fields("pcode").Value = Val(lrp)
            pms.Mytable889.Fields("cramount").Value = Val(AmountJ)
            pms.Mytable889.Fields("mdate").Value = CDate(myform.MaskEdBox1.Text)
            pms.Mytable889.Update()
            pms.Mytable3.Seek("=", Val(lrp))
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + Val(AmountJ)
                pms.Mytable3.Update()
            End If
            ' The header is saved only after its detail lines are written, which completes the
            ' AddNew or Edit begun earlier.
            pms.mytable888.Update()

            ' The transfer row's link is set to the journal number, or blanked when InsertFl1 is
            ' 1.
            If InsertFl1 = 0 Then
                TempSeriesNo = "update [StockTransfer] set SalesManJrlNo='" & Replace(JournalNumber, "'", "''") & "' where TransferNo=" & Val(cm)
                pms.Db.Execute(TempSeriesNo)
            Else
                TempSeriesNo = "update [StockTransfer] set SalesManJrlNo='' where TransferNo=" & Val(cm)
                pms.Db.Execute(TempSeriesNo)
            End If
            ' The series helper is checked again for the final journal number after the header is
            ' saved.
            SK_CheckMultiStrSno_No(JournalNumber, JournalNumber, "mno", "", "journal", pms.G_Con)
            ' The locals are reset only on this normal path; the early exits skip these lines.
            JournalNumber = Nothing
            TempSeriesNo = Nothing
            lrp = Nothing
            Amount = Nothing
            tempAcc = Nothing
            InsertFlag = Nothing
            MyDeptCode = Nothing
            MyCustCode = Nothing
            Rsjrnl = Nothing
            sqlStr = Nothing
            JCode = Nothing
            Rs1 = Nothing
            i = Nothing
            TransferNo = Nothing
            Rs = Nothing
            ls2000 = Nothing
            dt = Nothing
            cm = Nothing
            AmountJ = Nothing
            Rsjrnl = Nothing
            a = Nothing
            InsertFl1 = Nothing
            RSrProGst = Nothing
            GstPcode = Nothing


        End If
    End Sub
End Module
