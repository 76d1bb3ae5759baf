' Posts a freight-style journal voucher for each qualifying row of a packing form's grid through
' DAO tables and the shared `db` database. Each row debits a loading account read from
' `parameter2` and credits the party in grid column 11 with the amount in column 6. The mode comes
' from the form's `Command2` caption and `asTag`. Accept creates a new numbered journal. Modify
' finds the journal through `pack.SalesManJrlNo`, reverses its old detail lines from the party
' balances and reposts them; with the `DELETE` tag it removes the journal instead. The header
' table `mytable888`, the detail table `Mytable889` and the party table `Mytable3` must already be
' open, because the routine only sets their indexes and seeks in them.
Imports pms2017
Imports pmsCommon
Imports System.Data.SqlClient
Imports QRCoder
Imports pmsEnterprise.Data
Imports pmsBase.Classes
Imports pmsGbLib
Imports pmsEnterprise.Data.PmsLibrary
Imports PmsRmAppNet4V

Imports System.ComponentModel

Imports PmsManageEwayBill

Imports pmsEssGbNetAll
Partial Module Module333


    Public Sub JournalReceiptPackFormAddDAO(ByRef myform As Object, Optional ByRef asTag As String = "", Optional ByRef frm As Object = Nothing)
        ' With this active, a failing statement is skipped and the next one runs. For example, a
        ' non-date in `Text6` leaves `mdate` unassigned and posting carries on.
        On Error Resume Next

        Dim ll As Integer
        Dim MultiSrNo As Object
        Dim NK1 As String = String.Empty
        Dim asget2 As String = String.Empty

        Dim up1 As Integer
        Dim lll As Integer
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sql22 As String = String.Empty
        Dim asget As String = String.Empty

        Dim xrow As Integer
        Dim nn1 As Integer

        Dim rsco As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sql2 As String = String.Empty
        Dim sql1 As String = String.Empty
        Dim compname As String = String.Empty

        compname = My.Computer.Name

        Dim asCrAmt As Double
        Dim asQro As String = String.Empty
        Dim asQroDt As String = String.Empty
        Dim asQty As String = String.Empty
        Dim asMro As String = String.Empty
        Dim asMroDt As String = String.Empty
        Dim asSro As String = String.Empty
        Dim asSroDt As String = String.Empty
        Dim asNarration As String = String.Empty
        Dim asCredit As Integer
        Dim n As Integer
        Dim asAccCode As Integer
        Dim nCtr As Integer

        ' Starts at 1 so that header row 0 of the grid is never read as data.
        For nCtr = 1 To frm.MSHFlexGrid1.Rows - 1
            ' Column 11 holds the credit party code and column 6 the amount. A row is used only
            ' when both are present and the amount is positive.
            If Val(frm.MSHFlexGrid1.get_TextMatrix(nCtr, 11)) <> 0 Then
                If Val(frm.MSHFlexGrid1.get_TextMatrix(nCtr, 6)) > 0 Then
                    asCredit = Val(frm.MSHFlexGrid1.get_TextMatrix(nCtr, 11))
                    asCrAmt = Val(frm.MSHFlexGrid1.get_TextMatrix(nCtr, 6))
                    asQro = frm.Text26.Text
                    ' A blank masked date gives an empty string. Otherwise the date is shortened
                    ' to dd/MM/yy for the narration, so 05/03/2024 becomes 05/03/24.
                    asQroDt = If(IsMaskDateBlank(frm.Text30), "", Format(CDate(frm.Text30.Text), "dd/MM/yy"))

                    asQty = frm.Text25.Text
                    asMro = frm.txtChallanNo.Text.ToString.Trim
                    asMroDt = If(IsMaskDateBlank(frm.txtChallanDate), "", Format(CDate(frm.txtChallanDate.Text), "dd/MM/yy"))

                    asSro = frm.txtOrderNo.Text.ToString.Trim
                    asSroDt = If(IsMaskDateBlank(frm.txtOrderDate), "", Format(CDate(frm.txtOrderDate.Text), "dd/MM/yy"))

                    ' `Exit Sub` here ends the whole routine, not just this row, so later grid
                    ' rows are not posted.
                    If asCredit <= 0 Then Exit Sub

                    Dim nRet As Integer

                    nRet = 0
                    Dim nRetN As Integer

                    nRetN = 0

                    ' Both seeks on `Mytable3` below look up party codes, which depends on the
                    ' `party1` index set here.
                    Mytable3.Index = "party1"
                    Mytable5.Index = "sale1"

                    Dim sqla As String = String.Empty
                    Dim rsa As Microsoft.Office.Interop.Access.Dao.Recordset

                    sqla = ""
                    sqla = "select fieldvalue1 from parameter2 where ucase(ltrim(rtrim(fieldname1)))='LOADINGAC'"
                    rsa = db.OpenRecordset(sqla, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rsa.RecordCount > 0 Then
                        rsa.MoveFirst()
                        asAccCode = rsa.Fields("fieldvalue1").Value
                    End If
                    If Val(asAccCode) = 0 Then Exit Sub
                    ' The `Command2` caption and the tag together choose the mode. Accept with an
                    ' empty tag creates a new journal. Modify with an empty tag reposts the
                    ' journal. Modify with `DELETE` removes it.
                    If (myform.Command2.text = "&Accept" And asTag = "") Then
                        mytable888.Index = "journal1"

                        Dim j As New pmsEssGbNetAll

                        ' Initialises the helper with the connection strings and login context
                        ' before its numbering calls are made.
                        j.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                        Dim a As New System.Windows.Forms.TextBox

                        ' The generated journal number is read back from the text box passed in.
                        ' In Accept mode each qualifying grid row gets its own new number.
                        j.JK_NewMultiSeriesNo_All(a, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno", "mdate", False, 0, myform.Handle.ToInt32, 1)
                        NK1 = a.Text
                        j.JK_AcceptAll(a.Text, "[journal]", myform.Handle.ToInt32)
                        MultiSrNo = NK1

                        asget2 = LTrim(RTrim(myform.Text5.Text))
                        ' When `Text56` is positive, `numberd` continues the highest existing
                        ' value: a maximum of 41 gives 42, and an empty or zero maximum gives 1.
                        ' Otherwise `numberd` is 0.
                        If Val(myform.Text56.Text) > 0 Then
                            rs = db.OpenRecordset("select max(journal.numberd) as numd from journal", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If rs.Fields("numd").Value > 0 Then
                                up1 = rs.Fields("numd").Value + 1
                            Else
                                up1 = 1
                            End If
                        Else
                            up1 = 0
                        End If

                        mytable888.AddNew()
                        mytable888.Fields("mno").Value = MultiSrNo
                        ' `csno` keeps the numeric form of the journal number, so "123" is stored
                        ' as 123.
                        mytable888.Fields("csno").Value = Val(MultiSrNo)
                        mytable888.Fields("numberd").Value = up1

                        nRet = 0
                        nRetN = 0

                    ElseIf (myform.Command2.text = "&Modify" And asTag = "") Then

                        sql22 = myform.Text5.Text.ToString.Trim

                        asget2 = myform.Text5.Text.ToString.Trim

                        ' `nRet` = 1 marks an existing journal to reverse. `nRetN` = 1 adds
                        ' deletion after the reversal.
                        nRet = 1
                        nRetN = 0


                    ElseIf (myform.Command2.text = "&Modify" And asTag = "DELETE") Then
                        sql22 = myform.Text5.Text.ToString.Trim

                        asget2 = myform.Text5.Text.ToString.Trim

                        nRet = 1
                        nRetN = 1

                    End If

                    If nRet <> 0 Then
                        ' Quotes in the invoice number are doubled so the SQL literal stays valid.
                        ' The journal number stored on the pack row links the pack to its journal.
                        rs = db.OpenRecordset("select SalesManJrlNo from [pack] where invno ='" & Replace(LTrim(sql22), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rs.RecordCount > 0 Then
                            rs.MoveFirst()
                            MultiSrNo = rs.Fields("SalesManJrlNo").Value

                        Else
                            MultiSrNo = 0
                        End If

                        If nRetN = 1 Then

                            Dim rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
                            ' A journal that has adjustment rows of type 4 or type 20 against it
                            ' is left untouched, and deletion stops here.
                            sqla = "select adjustvalue.* from adjustvalue where tono ='" & LTrim(MultiSrNo) & "' and totype = 'Journal' and type = 4"

                            rs2 = db.OpenRecordset(sqla, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rs2.RecordCount > 0 Then
                                If Not rs2 Is Nothing Then rs2.Close()
                                Exit Sub
                            Else
                                sqla = "select adjustvalue.* from adjustvalue where tono ='" & MultiSrNo.ToString.Trim & "' and totype = 'Journal' and type = 20"
                                If Not rs2 Is Nothing Then rs2.Close()
                                rs2 = db.OpenRecordset(sqla, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If rs2.RecordCount > 0 Then
                                    If Not rs2 Is Nothing Then rs2.Close()
                                    Exit Sub
                                End If
                            End If
                        End If

                        mytable888.Index = "journal1"
                        ' Seeks on the `journal1` index for the number taken from the pack row.
                        mytable888.Seek("=", MultiSrNo)
                        If Not mytable888.NoMatch Then
                            mytable888.Edit()

                            rs = db.OpenRecordset("select journaldetail.* from journaldetail where mno ='" & MultiSrNo.ToString.Trim & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rs.RecordCount > 0 Then
                                rs.MoveFirst()
                                ' Each old detail line is subtracted from its party's running
                                ' totals before the line is deleted. For example, an old Dr 1500
                                ' line for party 101 lowers that party's debit by 1500. This keeps
                                ' the balances equal to the lines that remain.
                                Do While rs.EOF = False
                                    Mytable3.Seek("=", Val(rs.Fields("pcode").Value))
                                    If Not Mytable3.NoMatch Then
                                        Mytable3.Edit()
                                        Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value - rs.Fields("dramount").Value
                                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value - rs.Fields("cramount").Value
                                        Mytable3.Update(1, False)
                                    End If
                                    rs.Delete()
                                    rs.MoveNext()
                                Loop
                                If nRet = 1 Then
                                    If nRetN = 1 Then
                                        ' The header opened with `Edit` is saved first, and then
                                        ' deleted together with its numbering and series records.
                                        mytable888.Update(1, False)

                                        sqla = "delete * from journal where mno='" & MultiSrNo & "'"
                                        db.Execute(sqla)

                                        'make global call here for transsaction
                                        Dim j As New pmsEssGbNetAll
                                        j.JK_DeleteAll(MultiSrNo, "[journal]", myform.Handle.ToInt32)

                                        j.JK_RejectAll(MultiSrNo, "[journal]", myform.Handle.ToInt32, 0, Nothing)

                                        SK_CheckMultiStrSno_No(MultiSrNo, MultiSrNo, "mno", "", "journal", G_Con)

                                        ' In delete mode the routine returns here, so no new lines
                                        ' are written and `pack` keeps its journal number.
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Else
                            ' When a Modify finds no matching journal, a new one is created
                            ' exactly as in Accept mode.
                            mytable888.Index = "journal1"

                            Dim j As New pmsEssGbNetAll

                            j.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                            Dim a As New System.Windows.Forms.TextBox

                            j.JK_NewMultiSeriesNo_All(a, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno", "mdate", False, 0, myform.Handle.ToInt32, 1)
                            NK1 = a.Text

                            j.JK_AcceptAll(a.Text, "[journal]", myform.Handle.ToInt32)

                            MultiSrNo = NK1

                            If Val(myform.Text56.Text) > 0 Then
                                rs = db.OpenRecordset("select max(journal.numberd) as numd from journal", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                                If rs.Fields("numd").Value > 0 Then
                                    up1 = rs.Fields("numd").Value + 1
                                Else
                                    up1 = 1
                                End If
                            Else
                                up1 = 0

                            End If
                            asget2 = myform.Text5.Text.ToString.Trim

                            mytable888.AddNew()

                            mytable888.Fields("mno").Value = MultiSrNo
                            mytable888.Fields("csno").Value = Val(MultiSrNo)
                            mytable888.Fields("numberd").Value = up1

                        End If
                    End If


                    ' These header fields are filled for both new and edited journals. `noofitem`
                    ' = 2 matches the one Dr line and the one Cr line added below. The narration
                    ' joins the pack number, the three reference numbers with their dates, and the
                    ' quantity.
                    mytable888.Fields("mdate").Value = CDate(myform.Text6.Text)
                    mytable888.Fields("noofitem").Value = 2
                    asNarration = "FROM PACK : " & asget2 & ",QRONO : " & asQro & ",QRODT :" & asQroDt & ",MRONO :" & asMro & ",MRODT :" & asMroDt & ",SRONO :" & asSro & ",SRODT :" & asSroDt & ",QTY:" & asQty
                    mytable888.Fields("narration").Value = asNarration
                    mytable888.Fields("fromwhere").Value = 0
                    mytable888.Fields("mop").Value = "C"

                    If asCredit <= 0 Then Exit Sub

                    lll = asCredit

                    ' The debit line and its balance update are written only when the loading
                    ' account exists in the party table. The credit line below is written even
                    ' when it does not.
                    Mytable3.Seek("=", Val(asAccCode))
                    If Not Mytable3.NoMatch Then
                        Mytable889.AddNew()
                        Mytable889.Fields("mno").Value = MultiSrNo
                        Mytable889.Fields("acctype").Value = "Dr"
                        Mytable889.Fields("pcode").Value = Val(asAccCode)
                        ' Example: amount 1500, loading account 101, party 205. This writes Dr 101
                        ' for 1500 and raises party 101's debit by 1500. The credit block then
                        ' writes Cr 205 for 1500 and raises party 205's credit by 1500.
                        Mytable889.Fields("Dramount").Value = Val(asCrAmt)
                        Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)
                        Mytable889.Update(1, False)

                        Mytable3.Edit()
                        Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value + Val(asCrAmt)
                        Mytable3.Update(1, False)
                    End If
                    Mytable889.AddNew()
                    Mytable889.Fields("mno").Value = MultiSrNo
                    Mytable889.Fields("acctype").Value = "Cr"
                    Mytable889.Fields("pcode").Value = Val(asCredit)
                    Mytable889.Fields("cramount").Value = Val(asCrAmt)
                    Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)

                    Mytable889.Update(1, False)

                    Mytable3.Seek("=", Val(asCredit))
                    If Not Mytable3.NoMatch Then
                        Mytable3.Edit()
                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value + Val(asCrAmt)
                        Mytable3.Update(1, False)
                    End If

                    ' The header is saved only after both detail lines, which finishes the
                    ' `AddNew` or `Edit` opened earlier.
                    mytable888.Update(1, False)

                    If nRetN = 0 Then
                        ' The journal number is written back to the pack so a later Modify can
                        ' find it. When several rows are posted in Accept mode, the pack ends up
                        ' holding the last number.
                        sqla = "update [pack] Set SalesManJrlNo='" & MultiSrNo & "' where invno='" & Replace(asget2, "'", "''") & "'"
                        db.Execute(sqla)
                    End If

                    ' Called with the journal number as both of its first two arguments, against
                    ' the `mno` column of `journal` over `G_Con`.
                    SK_CheckMultiStrSno_No(MultiSrNo, MultiSrNo, "mno", "", "journal", G_Con)

                End If

            End If

        Next


        Exit Sub
check:
        ' When entered with a lock or update failure, it waits two seconds and `Resume` retries
        ' the failed statement. Any other error continues at the next statement.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

End Module
