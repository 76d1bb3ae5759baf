' Settles and unwinds bill adjustments against invoice tables through ADO recordsets on the shared
' connection pms.G_Con. Sk_UpdateBills walks parallel comma lists of invoice numbers, amounts and
' invoice types, moves each invoice's Paid column up or down by the amount, and adds or deletes
' the matching AdjustValue link. Sk_DeleteOldBillColl reads the BillAdjustment rows for the number
' typed on the collection form, calls Sk_UpdateBills in reverse mode for each stored entry,
' deletes the related Money and Moneydetail rows, then removes the adjustment row.
' SK_BillAdjAcceptAllowed tells whether any grid row carries a positive amount. Every routine
' resumes at the next statement after an error, and the two updating ones show the error text
' first.
Partial Module Sk_ModBillCollection
    ''' <summary>
    ''' Scans the data rows of the grid from row 1, skipping header row 0, and returns True as soon
    ''' as column 2 holds a number above zero. Val turns blank or non-numeric text into 0, so such
    ''' rows never count. A grid with only the header row returns False. Example: column 2 values
    ''' "", "0", "12.5" give True at the third row.
    ''' </summary>
    Public Function SK_BillAdjAcceptAllowed(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        On Error GoTo WB_Err
        Dim lint_Loop1 As Integer
        SK_BillAdjAcceptAllowed = False
        For lint_Loop1 = 1 To P_Tgt.Rows - 1
            If Val(P_Tgt.TextMatrix(lint_Loop1, 2)) > 0 Then
                SK_BillAdjAcceptAllowed = True
                Exit For
            End If
        Next
        lint_Loop1 = 0
        Exit Function
WB_Err:
        ' Any error resumes at the following statement, so the result stays whatever was set
        ' before the error, False by default.
        Resume Next
    End Function
    ''' <summary>
    ''' P_BillD, P_BillAdj and P_BillType are comma lists matched by position: entry i names an
    ''' invoice, its adjustment amount and its type. P_Type 0 applies the adjustment, so Paid grows
    ''' and an AdjustValue row is added. P_Type above 0 reverses it, so Paid shrinks, floored at 0,
    ''' and the AdjustValue row is deleted. P_Mno is the payment that owns the links, P_AdType is
    ''' stored as the link type and P_PayRcp picks which opening-balance rows are meant. An empty
    ''' P_BillD does nothing.
    ''' </summary>
    Function Sk_UpdateBills(ByVal P_BillD As Object, ByVal P_BillAdj As Object, ByVal P_BillType As Object, ByVal P_Mno As Object, ByVal P_AdType As Object, ByVal P_PayRcp As Object, Optional ByVal P_Type As Integer = 0)
        On Error GoTo WB_Err
        Dim lint_Loop As Integer
        Dim Larr_BillD, Larr_BillAdj, Larr_BillType
        Dim lAdo_Recordset As ADODB.Recordset
        Dim lstrSalQry As String = String.Empty
        Dim lstrTsrOutQry As String = String.Empty
        Dim lstrTsrInQry As String = String.Empty
        Dim lstrDis As String = String.Empty
        Dim lstrPur As String = String.Empty
        Dim lstrPurQry As String = String.Empty
        Dim lstrDelQry As String = String.Empty
        Dim lstrQry As String = String.Empty

        Dim lstrInvType As String = String.Empty
        Dim lstrInvNo As String = String.Empty
        Dim lstrAdjAmount As Double
        Dim lstrBalanceAmount As Double = 0


        ' One recordset object is reused for every query in the loop, so each use ends with Close
        ' before the next Open.
        lAdo_Recordset = New ADODB.Recordset

        If P_BillD <> "" Then
            Larr_BillD = Split(P_BillD, ",")
            Larr_BillAdj = Split(P_BillAdj, ",")
            Larr_BillType = Split(P_BillType, ",")

            For lint_Loop = LBound(Larr_BillD) To UBound(Larr_BillD)

                lstrInvNo = Larr_BillD(lint_Loop)
                lstrInvType = Larr_BillType(lint_Loop)
                lstrAdjAmount = Larr_BillAdj(lint_Loop)

                ' Type names are compared trimmed and upper-cased, so "Purchase " and "PURCHASE"
                ' both pick the Purchase table. Sales and transfers out are keyed on Invno,
                ' purchases and transfers in on Sno. Cursor 3 with lock 2 opens a static,
                ' pessimistically locked recordset that can be edited.
                If lstrInvType.Trim.ToUpper = "DISTRIBUTION" Then
                    lstrDis = "Select * From Sale Where Invno = '" & Replace(lstrInvNo.Trim, "'", "''") & "'"
                    lAdo_Recordset.Open(lstrDis, pms.G_Con, 3, 2)
                ElseIf lstrInvType.Trim.ToUpper = "TRANSFEROUT" Then
                    lstrTsrOutQry = "Select * From Transferout Where Invno = '" & Replace(lstrInvNo.Trim, "'", "''") & "'"
                    lAdo_Recordset.Open(lstrTsrOutQry, pms.G_Con, 3, 2)

                ElseIf lstrInvType.Trim.ToUpper = "PURCHASE" Then
                    lstrPur = "Select * From Purchase Where Sno = '" & Replace(lstrInvNo.Trim, "'", "''") & "'"
                    lAdo_Recordset.Open(lstrPur, pms.G_Con, 3, 2)

                ElseIf lstrInvType.Trim.ToUpper = "TRANSFERIN" Then
                    lstrTsrInQry = "Select * From Transferin Where Sno = '" & Replace(lstrInvNo.Trim, "'", "''") & "'"
                    lAdo_Recordset.Open(lstrTsrInQry, pms.G_Con, 3, 2)

                ElseIf lstrInvType.Trim.ToUpper = "OPENING" And P_PayRcp = "1" Then
                    lstrSalQry = "Select * From Openingbalance Where no1 = '" & Replace(lstrInvNo.Trim, "'", "''") & "' And Type = 'Distribution'"
                    lAdo_Recordset.Open(lstrSalQry, pms.G_Con, 3, 2)

                ElseIf lstrInvType.Trim.ToUpper = "OPENING" And P_PayRcp = "2" Then
                    lstrPurQry = "Select * From Openingbalance Where no1 = '" & Replace(lstrInvNo.Trim, "'", "''") & "' And Type = 'Purchase'"
                    lAdo_Recordset.Open(lstrPurQry, pms.G_Con, 3, 2)
                End If
                ' A null Paid counts as nothing paid yet.
                If Not IsDBNull(lAdo_Recordset.Fields("Paid").Value) Then
                    lstrBalanceAmount = lAdo_Recordset.Fields("Paid").Value
                Else
                    lstrBalanceAmount = 0
                End If
                ' Example: Paid 300 with adjustment 100 gives 200 when reversing and 400 when
                ' applying, while reversing 100 against Paid 80 gives 0 rather than -20.
                If P_Type > 0 Then
                    If Val(lstrBalanceAmount) >= Val(lstrAdjAmount) Then
                        lstrBalanceAmount = Val(lstrBalanceAmount) - Val(lstrAdjAmount)
                    Else
                        lstrBalanceAmount = 0
                    End If
                Else
                    lstrBalanceAmount = Val(lstrBalanceAmount) + Val(lstrAdjAmount)
                End If


                lAdo_Recordset.Fields("Paid").Value = Val(lstrBalanceAmount)
                ' UpdateBatch(1) writes only the current record back.
                lAdo_Recordset.UpdateBatch(1)


                lAdo_Recordset.UpdateBatch(1)
                If Not lAdo_Recordset Is Nothing Then lAdo_Recordset.Close()
                If P_Type > 0 Then
                    ' Reversal removes the link between this payment and this invoice of this type
                    ' by running the Delete statement through Open.
                    lstrDelQry = "Delete * From AdjustValue Where Fromno = '" & Replace(P_Mno, "'", "''") & "' And Tono = '" & Replace(lstrInvNo, "'", "''") & "' And Totype = '" & Replace(lstrInvType, "'", "''") & "'"
                    lAdo_Recordset.Open(lstrDelQry, pms.G_Con, 2, 2)
                Else
                    ' The Select only gives an updatable recordset on AdjustValue for AddNew, and
                    ' the new row is added whatever the Select returns.
                    lstrQry = "Select * From AdjustValue Where Fromno = '" & Replace(P_Mno, "'", "''") & "' And Tono = '" & Replace(lstrInvNo, "'", "''") & "' And Totype = '" & Replace(lstrInvType, "'", "''") & "'"
                    lAdo_Recordset.Open(lstrQry, pms.G_Con, 3, 2)
                    lAdo_Recordset.AddNew()
                    lAdo_Recordset.Fields("fromno").Value = P_Mno
                    lAdo_Recordset.Fields("tono").Value = lstrInvNo
                    lAdo_Recordset.Fields("amount").Value = Val(lstrAdjAmount)
                    lAdo_Recordset.Fields("type").Value = Val(P_AdType)
                    ' orderby keeps the 1-based position of the invoice in the incoming list, so
                    ' the first invoice gets 1.
                    lAdo_Recordset.Fields("orderby").Value = lint_Loop + 1
                    lAdo_Recordset.Fields("totype").Value = lstrInvType
                    lAdo_Recordset.Update()


                    If Not lAdo_Recordset Is Nothing Then lAdo_Recordset.Close()
                End If
            Next
        End If

        Exit Function
WB_Err:
        MsgBox(Err.Description)
        Resume Next
    End Function
    ''' <summary>
    ''' Undoes a saved bill collection whose number is in the form's Text1 box. With Option1 checked
    ''' it reads the payment numbers from the Mno column. Otherwise it reads them from TMno and also
    ''' records each row's Pcode in userLogProduct with flag "D", so callers taking that path need
    ''' to pass a list. The form is used late-bound and must expose Option1, Text1 and Text8.
    ''' </summary>
    Public Sub Sk_DeleteOldBillColl(ByVal Sk_FrmBillCollection As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error GoTo WB_Err
        Dim lstrBillDetail As String = String.Empty
        Dim lstrBillType As String = String.Empty
        Dim lstrInvNo As String = String.Empty
        Dim lstrAdjamount As String = String.Empty
        Dim lstrBalanceamount As String = String.Empty

        Dim larr_Subbillno() As String
        Dim larr_BillType() As String
        Dim larr_Billadjustments() As String
        Dim larr_Billdetails() As String
        Dim lint_Loop As Integer
        Dim lstrTmno As String = String.Empty
        Dim lstrBilldetails As String = String.Empty
        Dim lstrBillAdjustments As String = String.Empty
        Dim lstrBillType1 As String = String.Empty
        Dim lintCount As Integer
        Dim lintMaxfld As Integer
        Dim lstrDetailfile As String = String.Empty
        Dim lstrMoneyqery As String = String.Empty
        Dim lrecord As ADODB.Recordset
        Dim lrecord2 As ADODB.Recordset
        Dim P_Qry As String = String.Empty
        Dim BgPro_Delqry As String = String.Empty
        Dim P_Qry2 As String = String.Empty
        Dim BgPro_Delqry2 As String = String.Empty
        Dim BgPro_MoneyDelQry2 As String = String.Empty
        Dim MoneyDetailDelqry2 As String = String.Empty

        Dim FrmDB As Object = Nothing
        FrmDB = Sk_FrmBillCollection
        lrecord = New ADODB.Recordset
        lrecord2 = New ADODB.Recordset
        If FrmDB.Option1.Checked = True Then
            lstrMoneyqery = "[Money]"
            lstrDetailfile = "Moneydetail"
            lintMaxfld = 15
            ' Val on the box text makes the Sno filter numeric, and non-numeric text becomes 0.
            P_Qry = "Select * From BillAdjustment Where Sno = (" & Val(FrmDB.Text1.Text) & ")"
            lrecord.Open(P_Qry, pms.G_Con, 3, 2)
            ' RecordCount is read from a static cursor, and zero rows skips all deletion.
            lintCount = lrecord.RecordCount
            If lintCount > 0 Then
                While Not lrecord.EOF
                    ' Null and empty columns both become an empty string, so Split below yields a
                    ' single empty entry instead of failing.
                    If Not IsDBNull(lrecord.Fields("Mno").Value) Then
                        If lrecord.Fields("Mno").Value.ToString <> "" Then
                            lstrTmno = lrecord.Fields("Mno").Value
                        Else
                            lstrTmno = ""
                        End If
                    Else
                        lstrTmno = ""
                    End If
                    If Not IsDBNull(lrecord.Fields("Billdetails").Value) Then
                        If lrecord.Fields("Billdetails").Value.ToString <> "" Then
                            lstrBilldetails = lrecord.Fields("Billdetails").Value
                        Else
                            lstrBilldetails = ""
                        End If
                    Else
                        lstrBilldetails = ""
                    End If
                    If Not IsDBNull(lrecord.Fields("BillAdjustments").Value) Then
                        If lrecord.Fields("BillAdjustments").Value.ToString <> "" Then
                            lstrBillAdjustments = lrecord.Fields("BillAdjustments").Value
                        Else
                            lstrBillAdjustments = ""
                        End If
                    Else
                        lstrBillAdjustments = ""
                    End If

                    If Not IsDBNull(lrecord.Fields("BillType").Value) Then
                        If lrecord.Fields("BillType").Value.ToString <> "" Then
                            lstrBillType1 = lrecord.Fields("BillType").Value
                        Else
                            lstrBillType1 = ""
                        End If
                    Else
                        lstrBillType1 = ""
                    End If

                    ' The four lists are read in parallel by position, so Billdetails,
                    ' BillAdjustments and BillType need at least as many entries as the Mno list.
                    larr_Subbillno = Split(lstrTmno, ",")
                    larr_Billdetails = Split(lstrBilldetails, ",")
                    larr_Billadjustments = Split(lstrBillAdjustments, ",")
                    larr_BillType = Split(lstrBillType1, ",")


                    For lint_Loop = LBound(larr_Subbillno) To UBound(larr_Subbillno)
                        lstrInvNo = larr_Billdetails(lint_Loop)
                        ' Slashes inside a stored adjustment become commas, so Sk_UpdateBills
                        ' receives a comma list it can split.
                        lstrAdjamount = Replace(larr_Billadjustments(lint_Loop), "/", ",")
                        lstrBillType = larr_BillType(lint_Loop)
                        lstrBalanceamount = larr_Subbillno(lint_Loop)

                        ' P_Type 1 puts Sk_UpdateBills in reverse mode: the invoice's Paid drops
                        ' by the amount and its AdjustValue link is deleted. Text8 is passed as
                        ' P_PayRcp to choose the opening-balance kind.
                        Call Sk_UpdateBills(lstrInvNo, lstrAdjamount, lstrBillType, lstrBalanceamount, 0, FrmDB.Text8.Text, 1)

                        ' The Money row and its Moneydetail rows for this payment number are
                        ' deleted after the invoices are corrected. Lock -1 leaves the lock type
                        ' unspecified for these action queries.
                        BgPro_Delqry = "Delete * From " & lstrMoneyqery & " Where Mno = '" & Replace(lstrBalanceamount, "'", "''") & "'"
                        lrecord2.Open(BgPro_Delqry, pms.G_Con, 2, -1)

                        BgPro_MoneyDelQry2 = "Delete * From " & lstrDetailfile & " Where Mno = '" & Replace(lstrBalanceamount, "'", "''") & "'"
                        lrecord2.Open(BgPro_MoneyDelQry2, pms.G_Con, 2, -1)
                    Next
                    ' Delete(1) removes only the current BillAdjustment row, and MoveNext then
                    ' moves the loop toward EOF.
                    lrecord.Delete(1)
                    lrecord.MoveNext()
                    Dim CLN_MailSmsSend As New pmsEssGbNetAll
                    ' After each adjustment row, the helper gets the session's connection strings,
                    ' operator and login date and time. It is then called with the row's last
                    ' payment number and the form's window handle.
                    CLN_MailSmsSend.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
                    CLN_MailSmsSend.JK_DeleteAll(lstrBalanceamount, "[money]", Sk_FrmBillCollection.Handle.ToInt32)
                    CLN_MailSmsSend.JK_RejectAll(lstrBalanceamount, "[money]", Sk_FrmBillCollection.Handle.ToInt32, 1, Nothing)
                End While
            End If
        Else
            lstrMoneyqery = "[Money]"
            lstrDetailfile = "Moneydetail"
            lintMaxfld = 15
            P_Qry2 = "Select * From BillAdjustment Where Sno = (" & Val(FrmDB.Text1.Text) & ")"
            lrecord.Open(P_Qry2, pms.G_Con, 3, 2)
            lintCount = lrecord.RecordCount
            If lintCount > 0 Then
                While Not lrecord.EOF
                    ' This path logs one entry per BillAdjustment row, keyed by its Pcode, with
                    ' flag "D".
                    userLogProduct.Add(New PmsUtl.UserLogModel(lrecord.Fields("Pcode").Value, "", 0, 0, "D", 0))
                    If Not IsDBNull(lrecord.Fields("TMno").Value) Then
                        If lrecord.Fields("TMno").Value.ToString <> "" Then
                            lstrTmno = lrecord.Fields("TMno").Value
                        Else
                            lstrTmno = ""
                        End If
                    Else
                        lstrTmno = ""
                    End If
                    If Not IsDBNull(lrecord.Fields("Billdetails").Value) Then
                        If lrecord.Fields("Billdetails").Value.ToString <> "" Then
                            lstrBilldetails = lrecord.Fields("Billdetails").Value
                        Else
                            lstrBilldetails = ""
                        End If
                    Else
                        lstrBilldetails = ""
                    End If
                    If Not IsDBNull(lrecord.Fields("BillAdjustments").Value) Then
                        If lrecord.Fields("BillAdjustments").Value.ToString <> "" Then
                            lstrBillAdjustments = lrecord.Fields("BillAdjustments").Value
                        Else
                            lstrBillAdjustments = ""
                        End If
                    Else
                        lstrBillAdjustments = ""
                    End If

                    If Not IsDBNull(lrecord.Fields("BillType").Value) Then
                        If lrecord.Fields("BillType").Value.ToString <> "" Then
                            lstrBillType1 = lrecord.Fields("BillType").Value
                        Else
                            lstrBillType1 = ""
                        End If
                    Else
                        lstrBillType1 = ""
                    End If

                    larr_Subbillno = Split(lstrTmno, ",")
                    larr_Billdetails = Split(lstrBilldetails, ",")
                    larr_Billadjustments = Split(lstrBillAdjustments, ",")
                    larr_BillType = Split(lstrBillType1, ",")


                    For lint_Loop = LBound(larr_Subbillno) To UBound(larr_Subbillno)
                        lstrInvNo = larr_Billdetails(lint_Loop)
                        ' This path replaces " / " with spaces around the slash, whereas the
                        ' Option1 path replaces a bare slash.
                        lstrAdjamount = Replace(larr_Billadjustments(lint_Loop), " / ", ",")
                        lstrBillType = larr_BillType(lint_Loop)
                        lstrBalanceamount = larr_Subbillno(lint_Loop)

                        Call Sk_UpdateBills(lstrInvNo, lstrAdjamount, lstrBillType, lstrBalanceamount, 0, FrmDB.Text8.Text, 1)
                        BgPro_Delqry2 = "Delete * From " & lstrMoneyqery & " Where Mno = '" & Replace(lstrBalanceamount, "'", "''") & "'"
                        lrecord2.Open(BgPro_Delqry2, pms.G_Con, 2, -1)

                        MoneyDetailDelqry2 = "Delete * From " & lstrDetailfile & " Where Mno = '" & Replace(lstrBalanceamount, "'", "''") & "'"
                        lrecord2.Open(MoneyDetailDelqry2, pms.G_Con, 2, -1)
                    Next
                    lrecord.Delete(1)
                    lrecord.MoveNext()
                    Dim CLN_MailSmsSend As New pmsEssGbNetAll
                    CLN_MailSmsSend.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
                    CLN_MailSmsSend.JK_DeleteAll(lstrBalanceamount, "[money]", Sk_FrmBillCollection.Handle.ToInt32)
                    CLN_MailSmsSend.JK_RejectAll(lstrBalanceamount, "[money]", Sk_FrmBillCollection.Handle.ToInt32, 1, Nothing)
                End While
            End If
            If Not lrecord Is Nothing Then lrecord.Close()
        End If
        ' Clearing Text1 and putting the same number back raises its change event again, then
        ' focus returns to the box.
        lstrBillDetail = FrmDB.Text1.Text
        FrmDB.Text1.Text = ""
        FrmDB.Text1.Text = lstrBillDetail
        FrmDB.Text1.Focus()
        FrmDB = Nothing
        Exit Sub
WB_Err:
        ' Errors are shown and then skipped, so the remaining deletions still run.
        MsgBox(Err.Description)
        Resume Next
    End Sub

End Module
