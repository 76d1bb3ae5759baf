' Builds, rewrites or removes the journal voucher linked to a purchase challan. For each grid row
' with a nonzero party code in column 18 and a positive amount in column 13, it debits the account
' named by the LOADINGAC parameter and credits that party, and it keeps the running debit and
' credit totals on the party table in step. The mode comes from the form's button caption and
' asTag. Accept allocates a new series number through pmsEssGbNetAll and appends a header. Modify
' finds the existing voucher through the challan's SalesManJrlNo and reverses its old lines first.
' Modify with DELETE also removes the voucher, unless adjustvalue rows point at it. The header
' table (mytable888), detail table (Mytable889) and party table (Mytable3) are shared module-level
' DAO tables whose index and current record carry state between steps, so the seeks and edits must
' stay in order. Option Compare Text makes every string comparison here case-insensitive,
' including the caption and tag tests.
Option Compare Text

Imports ADODB
Imports DateFormatDll.DateCreator
Imports pmsCommonNet4v2.DBOperations
Imports pmsEssentialGB
Imports pmsEssentialAllGB
Imports pmsGstValidationNet4v2
Imports pmsGstValidationNet4v2.DBOperations.DBOperationsGstValidation
Imports pmsGstValidationNet4v2.GSTValidation
Imports pmsGstValidationNet4v2.ApiCalling
Imports pmsReportMenuNet4v2
Imports Microsoft.Office.Interop
Imports pmsUserRightsEncNet4v2.EncryptionandDecryption
Imports pmsCommonNet4v2.Common

Partial Module Module1500
    ''' <summary>
    ''' myform supplies the mode caption, the challan number (Text5), the voucher date (Text6) and
    ''' the Text56 switch. frm is late-bound and must expose MSHFlexGrid1 and the RR, challan and
    ''' order fields.
    ''' </summary>
    Public Sub JournalReceiptPurChallanFormAddDAO(ByRef myform As Form21, Optional ByRef asTag As String = "", Optional ByRef frm As Object = Nothing)
        ' A runtime error moves on to the next statement, so a failed query or conversion leaves
        ' variables at their earlier values instead of stopping the posting.
        On Error Resume Next

        Dim lnI As Integer, lnJ As Integer
        Dim rs As Access.Dao.Recordset, asQuery As String
        Dim lsVno As String
        Dim lsno As String
        Dim lnnumd As Integer
        Dim rs1 As Access.Dao.Recordset
        Dim lsComputer As String
        ' Amount of the current row. Later it also absorbs any credit line already on the voucher
        ' for the same party.
        Dim mbint As Double = 0
        ' Running total of all qualifying row amounts so far. The single debit line is rewritten
        ' with this value on every row.
        Dim lntotbillamt As Double = 0
        Dim lsrr As String = ""
        Dim lsrrno As String = ""
        Dim lstext25 As String = ""
        Dim lscrr As String = ""
        Dim lscrrno As String = ""
        Dim lsdano As String = ""
        Dim lsdadate As String = ""
        Dim lsnarr As String = ""
        ' Keeps the reversal of the voucher's old detail lines to the first qualifying row only;
        ' it is set to 1 afterwards.
        Dim lstag As Integer = 0
        Dim oldmsno As String
        Dim xid As String

        Dim pro As New pmsEssGbNetAll
        ' Off-screen text box that receives the allocated series number. Its text is also what
        ' JK_AcceptAll confirms at the end, and it stays empty if no number was allocated in this
        ' call.
        Dim tbmsno As New TextBox
        lsComputer = My.Computer.Name

        ' Accept mode allocates the voucher number once, before the row loop. The number is dated
        ' today, not with the voucher date.
        If myform.Command2.Text = "&Accept" And asTag = "" Then

            mytable888.Index = "journal1"
            Mytable889.Index = "journaldetail1"

            pro.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

            pro.JK_NewMultiSeriesNo_All(tbmsno, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno", "mdate", False, 0, myform.Handle.ToInt32, 1)

            oldmsno = tbmsno.Text
            xid = oldmsno

        End If
        ' Row 0 is the grid header, so data rows start at 1.
        For lnJ = 1 To frm.MSHFlexGrid1.Rows - 1
            If Val(frm.MSHFlexGrid1.get_TextMatrix(lnJ, 18)) <> 0 Then
                ' Only rows with a party code and a positive amount post. For example, column 18 =
                ' 105 and column 13 = 2500 give lnI = 105 and mbint = 2500.
                If Val(frm.MSHFlexGrid1.get_TextMatrix(lnJ, 13)) > 0 Then

                    lnI = CInt(Val(frm.MSHFlexGrid1.get_TextMatrix(lnJ, 18)))
                    mbint = Val(frm.MSHFlexGrid1.get_TextMatrix(lnJ, 13))
                    lntotbillamt = lntotbillamt + mbint

                    ' These reference values come from the form, not the row, so every row gets
                    ' the same narration parts. Blank masked dates become empty strings, and other
                    ' dates are shortened to dd/MM/yy.
                    lsrrno = frm.Text26.Text
                    If DateFormatDll.IsMaskDateBlank(frm.Text30) Then
                        lsrr = ""
                    Else
                        lsrr = Format(CDate(frm.Text30.Text), "dd/MM/yy")
                    End If
                    lstext25 = frm.Text25.Text
                    lscrrno = frm.txtChallanNo.Text.ToString.Trim
                    If DateFormatDll.IsMaskDateBlank(frm.txtChallanDate) Then
                        lscrr = ""
                    Else
                        lscrr = Format(CDate(frm.txtChallanDate.Text), "dd/MM/yy")
                    End If
                    lsdano = frm.txtOrderNo.Text.ToString.Trim
                    If DateFormatDll.IsMaskDateBlank(frm.txtOrderDate) Then
                        lsdadate = ""
                    Else
                        lsdadate = Format(CDate(frm.txtOrderDate.Text), "dd/MM/yy")
                    End If

                    ' A nonzero but negative party code ends the whole sub, so JK_AcceptAll after
                    ' the loop is not reached.
                    If lnI <= 0 Then Exit Sub
                    Dim lnj1 As Integer
                    lnj1 = 0
                    Dim lnF As Integer
                    lnF = 0
                    Mytable3.Index = "party1"


                    Dim lsLoadingAc As String
                    lsLoadingAc = ""
                    Dim LoadingAcCode As Object
                    Dim rsPar2 As Access.Dao.Recordset
                    asQuery = ""
                    ' The field name is matched after trimming and upper-casing. Its value is the
                    ' account code that takes the debit side.
                    asQuery = "select fieldvalue1 from parameter2 where ucase(ltrim(rtrim(fieldname1)))='LOADINGAC'"
                    rsPar2 = Db.OpenRecordset(asQuery, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                    If rsPar2.RecordCount > 0 Then
                        rsPar2.MoveFirst()
                        LoadingAcCode = rsPar2.Fields("fieldvalue1").Value
                    End If

                    ' Without a loading account there is nothing to debit, so the sub stops before
                    ' touching any journal or party table.
                    If Val(LoadingAcCode) = 0 Then Exit Sub

                    If myform.Command2.Text = "&Accept" And asTag = "" Then
                        mytable888.Index = "journal1"
                        Mytable889.Index = "journaldetail1"

                        lsno = myform.Text5.Text.Trim

                        ' When Text56 is positive, the voucher gets the next sequential numberd
                        ' (highest so far plus one, or 1). Otherwise numberd is 0.
                        If Val(myform.Text56.Text) > 0 Then
                            rs = Db.OpenRecordset("select max(journal.numberd) as numd from journal",
                                                  Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rs.Fields("numd").Value > 0 Then
                                lnnumd = rs.Fields("numd").Value + 1
                            Else
                                lnnumd = 1
                            End If

                        Else
                            lnnumd = 0
                        End If

                        ' A new header is started but not saved here. The common fields are filled
                        ' at ronaldo, and Update runs only after both detail lines are written.
                        mytable888.AddNew()
                        mytable888.Fields("mno").Value = xid
                        mytable888.Fields("csno").Value = Val(xid)
                        mytable888.Fields("numberd").Value = lnnumd
                        lnj1 = 0
                        lnF = 0

                    ElseIf myform.Command2.Text = "&Modify" And asTag = "" Then

                        lsVno = myform.Text5.Text.Trim
                        lsno = myform.Text5.Text.Trim
                        lnj1 = 1
                        lnF = 0

                    ElseIf myform.Command2.Text = "&Modify" And asTag = "DELETE" Then
                        lsVno = myform.Text5.Text.Trim
                        lsno = myform.Text5.Text.Trim
                        lnj1 = 1
                        lnF = 1
                    End If

                    ' New vouchers skip the challan lookup, the adjustment check and the reversal
                    ' of old lines.
                    If lnj1 = 0 Then GoTo ronaldo
                    Dim rsa As Access.Dao.Recordset

                    ' The challan row records which journal voucher it produced. An unmatched
                    ' challan sets xid to "0", so the later Seek finds no header and a fresh
                    ' voucher is created.
                    rsa = Db.OpenRecordset("select SalesManJrlNo from [challan] where invno ='" & Replace(lsVno.Trim, "'", "''") & "'",
                                               Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                    If rsa.RecordCount > 0 Then
                        rsa.MoveFirst()
                        xid = rsa.Fields("SalesManJrlNo").Value

                    Else
                        xid = 0
                    End If
                    rsa.Close()

                    ' A voucher that adjustvalue rows of type 4 or 20 already point at is left
                    ' untouched, and the sub returns.
                    If lnF = 1 Then


                        asQuery = "select adjustvalue.* from adjustvalue where tono ='" & Replace(xid.Trim, "'", "''") & "' and totype = 'Journal' and type = 4"
                        Dim rs3 As Access.Dao.Recordset
                        rs3 = Db.OpenRecordset(asQuery, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                        If rs3.RecordCount > 0 Then
                            If Not rs3 Is Nothing Then rs3.Close()
                            Exit Sub
                        End If

                        asQuery = "select adjustvalue.* from adjustvalue where tono ='" & Replace(xid.Trim, "'", "''") & "' and totype = 'Journal' and type = 20"
                        If Not rs3 Is Nothing Then rs3.Close()
                        rs3 = Db.OpenRecordset(asQuery, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rs3.RecordCount > 0 Then
                            If Not rs3 Is Nothing Then rs3.Close()
                            Exit Sub
                        End If

                    End If

                    mytable888.Index = "journal1"
                    Mytable889.Index = "journaldetail1"

                    ' Positions the header table on voucher xid using the journal1 index. NoMatch
                    ' then decides between editing that header and creating a new one.
                    mytable888.Seek("=", xid)


                    If Not mytable888.NoMatch Then

                        mytable888.Edit()

                        ' Old lines are reversed and deleted only once per call, so later rows add
                        ' to the rebuilt voucher instead of wiping it again.
                        If lstag = 0 Then
                            rs1 = Db.OpenRecordset("select journaldetail.* from journaldetail where mno ='" & Replace(xid.Trim, "'", "''") & "'",
                                                   Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If rs1.RecordCount > 0 Then
                                rs1.MoveFirst()
                                Do Until rs1.EOF
                                    ' Each old line's debit and credit amounts are subtracted from
                                    ' its party's running totals before the line is deleted, so
                                    ' re-posting does not count them twice.
                                    Mytable3.Seek("=", Val(rs1.Fields("pcode").Value))
                                    If Not Mytable3.NoMatch Then
                                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                                        Mytable3.Edit()
                                        Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value -
                                                                         rs1.Fields("dramount").Value
                                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value -
                                                                          rs1.Fields("cramount").Value
                                        Mytable3.Update(1, 0)
                                        DAODBEngine_definst.Workspaces(0).CommitTrans()

                                    End If

                                    DAODBEngine_definst.Workspaces(0).BeginTrans()
                                    rs1.Delete()
                                    DAODBEngine_definst.Workspaces(0).CommitTrans()
                                    rs1.MoveNext()
                                Loop
                                ' In delete mode the pending header edit is saved, the header row
                                ' is deleted by SQL, and the series helpers are told to drop xid.
                                ' The challan's SalesManJrlNo is not cleared on this path.
                                If lnj1 = 1 Then

                                    If lnF = 1 Then
                                        mytable888.Update(1, 0)


                                        DAODBEngine_definst.Workspaces(0).BeginTrans()

                                        asQuery = "delete * from journal where mno='" & Replace(xid, "'", "''") & "'"
                                        Db.Execute(asQuery)

                                        DAODBEngine_definst.Workspaces(0).CommitTrans()
                                        pro.JK_DeleteAll(xid, "[journal]", myform.Handle.ToInt32)


                                        pro.JK_RejectAll(xid, "[journal]", myform.Handle.ToInt32, 0, Nothing)
                                        SK_CheckMultiStrSno_No(xid, xid, "mno", "", "journal", G_Con)


                                        Exit Sub
                                    End If
                                End If

                            End If
                            rs1.Close()
                            lstag = 1
                        End If
                    Else

                        ' No header with that number exists, so a number is allocated and a header
                        ' appended, as in Accept mode.
                        lstag = 1
                        mytable888.Index = "journal1"
                        Mytable889.Index = "journaldetail1"

                        pro.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                        pro.JK_NewMultiSeriesNo_All(tbmsno, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno", "mdate", False, 0, myform.Handle.ToInt32, 1)

                        oldmsno = tbmsno.Text
                        xid = oldmsno
                        If Val(myform.Text56.Text) > 0 Then
                            rs = Db.OpenRecordset("select max(journal.numberd) as numd from journal",
                                                  Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rs.Fields("numd").Value > 0 Then
                                lnnumd = rs.Fields("numd").Value + 1
                            Else
                                lnnumd = 1
                            End If

                        Else
                            lnnumd = 0
                        End If

                        lsno = myform.Text5.Text.Trim
                        mytable888.AddNew()
                        mytable888.Fields("mno").Value = xid
                        mytable888.Fields("csno").Value = Val(xid)
                        mytable888.Fields("numberd").Value = lnnumd
                    End If

ronaldo:
                    ' Every mode fills the header the same way. noofitem is fixed at 2 for the one
                    ' debit and one credit line, fromwhere is 0 and mop is "C".
                    mytable888.Fields("mdate").Value = CDate(myform.Text6.Text)
                    mytable888.Fields("noofitem").Value = 2

                    ' Parts are joined with comma-separated labels, for example "FROM challan:
                    ' C12,RRNO: R7,RRDate: ,CRRNO: ..." when the RR date is blank.
                    lsnarr = "FROM challan: " & lsno & ",RRNO: " & lsrrno & ",RRDate: " & lsrr & ",CRRNO: " & lscrrno & ",CRRDate: " & lscrr & ",DANO: " & lsdano & ",DADate: " & lsdadate
                    mytable888.Fields("narration").Value = lsnarr
                    mytable888.Fields("fromwhere").Value = 0
                    mytable888.Fields("mop").Value = "C"

                    If lnI <= 0 Then Exit Sub
                    '------------------------------------------Insert in detail table -----------------------------------------
                    Mytable3.Seek("=", Val(LoadingAcCode))

                    ' The debit line is replaced, not added to. An existing Dr line for the
                    ' loading account is deleted, and a new one is written with the running total,
                    ' so rows of 2500 and 1500 leave one Dr line of 4000.
                    If Not Mytable3.NoMatch Then
                        rs1 = Db.OpenRecordset(
                            "select journaldetail.* from journaldetail where mno ='" & Replace(xid.Trim, "'", "''") & "' and pcode =" &
                            Val(LoadingAcCode) & " and acctype ='Dr'",
                            Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                        If Val(rs1.RecordCount) > 0 Then
                            DAODBEngine_definst.Workspaces(0).BeginTrans()
                            rs1.Delete()
                            DAODBEngine_definst.Workspaces(0).CommitTrans()
                        End If
                        rs1.Close()

                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                        Mytable889.AddNew()
                        Mytable889.Fields("mno").Value = xid
                        Mytable889.Fields("acctype").Value = "Dr"
                        Mytable889.Fields("pcode").Value = Val(LoadingAcCode)
                        Mytable889.Fields("Dramount").Value = Val(lntotbillamt)
                        Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)
                        Mytable889.Update(1, 0)
                        DAODBEngine_definst.Workspaces(0).CommitTrans()

                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                        Mytable3.Edit()
                        ' The loading account's balance gets only the current row's amount, since
                        ' earlier rows already added theirs.
                        Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value + Val(mbint)
                        Mytable3.Update(1, 0)
                        DAODBEngine_definst.Workspaces(0).CommitTrans()
                    End If

                    '------------------------------------------Insert in detail table -----------------------------------------
                    rs1 = Db.OpenRecordset(
                        "select journaldetail.* from journaldetail where mno ='" & Replace(xid.Trim, "'", "''") & "' and pcode =" &
                        Val(lnI) & " and acctype ='Cr'",
                        Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' If the party already has a credit line on this voucher, its amount is
                    ' subtracted from the current Mytable3 record's credit and folded into mbint.
                    ' The voucher then keeps one Cr line per party: an existing 1000 plus a row of
                    ' 2500 gives a single 3500 line.
                    If Val(rs1.RecordCount) > 0 Then
                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                        Mytable3.Edit()
                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value -
                                                          rs1.Fields("cramount").Value
                        Mytable3.Update(1, 0)
                        DAODBEngine_definst.Workspaces(0).CommitTrans()
                        mbint = Val(rs1.Fields("cramount").Value) + Val(mbint)

                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                        rs1.Delete()
                        DAODBEngine_definst.Workspaces(0).CommitTrans()

                    End If
                    rs1.Close()

                    DAODBEngine_definst.Workspaces(0).BeginTrans()
                    Mytable889.AddNew()
                    ' Writes the combined credit for party lnI, so this line replaces rather than
                    ' duplicates the one just deleted.
                    Mytable889.Fields("cramount").Value = Val(mbint)
                    Mytable889.Fields("mno").Value = xid
                    Mytable889.Fields("acctype").Value = "Cr"
                    Mytable889.Fields("pcode").Value = Val(lnI)
                    Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)

                    Mytable889.Update(1, 0)
                    DAODBEngine_definst.Workspaces(0).CommitTrans()

                    ' The combined amount is then added to that party's credit total.
                    Mytable3.Seek("=", Val(lnI))
                    If Not Mytable3.NoMatch Then
                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                        Mytable3.Edit()
                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value + Val(mbint)
                        Mytable3.Update(1, 0)
                        DAODBEngine_definst.Workspaces(0).CommitTrans()
                    End If
                    DAODBEngine_definst.Workspaces(0).BeginTrans()
                    ' Saving the header last means it is written with this row's date, narration
                    ' and item count.
                    mytable888.Update(1, 0)

                    DAODBEngine_definst.Workspaces(0).CommitTrans()

                    ' Outside delete mode, the challan is pointed at this voucher. This link is
                    ' how a later Modify finds the voucher again through SalesManJrlNo.
                    If lnF = 0 Then
                        DAODBEngine_definst.Workspaces(0).BeginTrans()
                        Dim asq1 As String
                        asq1 = "update [challan] Set SalesManJrlNo='" & Replace(xid, "'", "''") & "' where invno='" & Replace(lsno, "'", "''") & "'"
                        Db.Execute(asq1)
                        DAODBEngine_definst.Workspaces(0).CommitTrans()
                    End If
                    ' Passes the voucher number to the shared series check on the journal mno
                    ' column through G_Con, once per posted row.
                    SK_CheckMultiStrSno_No(xid, xid, "mno", "", "journal", G_Con)

                End If
            End If
        Next
        ' Runs once after all rows and confirms the number held in tbmsno.
        pro.JK_AcceptAll(tbmsno.Text, "[journal]", myform.Handle.ToInt32)


    End Sub

End Module
