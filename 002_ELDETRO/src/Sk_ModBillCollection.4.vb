' Posts a bill collection entered on a form into the ledger tables and records it as a
' BillAdjustment entry keyed by the serial number in Text1. Once the form passes its checks, any
' BillAdjustment rows already stored under that serial are unwound first: each linked bill goes to
' Sk_UpdateBills, the header and detail rows of each linked entry number are deleted, and the
' adjustment row itself is removed. Each grid row with a positive total is then walked bill by
' bill. For each bill the code writes a credit line for the party, debit lines for the received
' amount and the remainder, and a header row, then calls Sk_UpdateBills again. A new
' BillAdjustment row then stores the row's comma-separated bill lists and entry numbers, so a
' later re-accept can unwind them. All database work uses ADODB recordsets on the shared
' connection G_Con, and pmsEssGbNetAll objects supply the serial numbers.
Imports ADODB
Imports ADOX
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient

Partial Module Sk_ModBillCollection
    ''' <summary>
    ''' Module-level instance of pmsEssGbNetAll shared by every call. It is used here to run
    ''' JK_AcceptAll on the serial being accepted and to fetch the next BillAdjustment serial after
    ''' an accept.
    ''' </summary>
    Public pmsessgballBillCollection As New pmsEssGbNetAll
    ''' <summary>
    ''' The form is late-bound, so it must expose the controls named below (Text1 to Text17,
    ''' MaskEdBox1 and 2, MSHFlexGrid1, Option1 and 2, Command3). userLogProduct is replaced by a
    ''' new list whenever validation passes, so any list the caller passes in is not extended.
    ''' </summary>
    Public Sub Sk_AcceptOldBillColl(ByVal Sk_FrmBillCollection As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' Any runtime error jumps to ToExit, whose Resume Next continues at the statement after
        ' the one that failed. A failed open, a missing field or an out-of-range split index
        ' therefore does not stop the routine; the remaining steps still run.
        On Error GoTo ToExit

        Dim Sk_PartyCode As Integer, Sk_ItemCount As Integer, Sk_CashDisAccess As Integer
        Dim Sk_V_StartNo As Integer
        Dim Sk_Prno As String = String.Empty
        Dim Sk_PrnoArr() As String
        Dim Sk_SrlNo As String
        Dim Sk_SrlNoArr() As String
        Dim Sk_SnoPers As Integer
        Dim Sk_SeriesNo As String = String.Empty
        Dim Sk_CMKR As Integer
        Dim Sk_UpTMclear As String = String.Empty
        Dim Sk_UpTMopdate As String = String.Empty
        Dim Sk_UpTMopno As String = String.Empty
        Dim Sk_UpTMNo As String = String.Empty
        Dim Sk_Amt As Double, Sk_Remainamt As Double, Sk_CRAmount As Double
        Dim Sk_ctmno() As String
        Dim Sk_SeriesNoK As Integer
        Dim Sk_tmclear(), Sk_TMopdate(), Sk_TMopno(), Sk_ctop() As String
        Dim Sk_TMnoList As String = String.Empty
        Dim Sk_TotalOutputPck As String = String.Empty
        Dim Sk_BillTypeStr As String = String.Empty
        Dim Sk_BillDetailss As String = String.Empty
        Dim Sk_BillAdjustment As String = String.Empty
        Dim Sk_Billdetails3() As String
        Dim Sk_SnoK1 As Integer
        Dim Sk_billT, Sk_BillADJ, Sk_Billdetailsno
        Dim Sk_pno() As String
        Dim Sk_Billtype, Sk_BillADJS, Sk_Billdetails, Sk_SeriesNoAppendNoArr
        Dim Sk_TMSno As String = String.Empty
        Dim Sk_RecCount As Integer, Sk_pyauth As Integer
        Dim Sk_TableNameLD As String = String.Empty
        Dim Sk_STranno As String = String.Empty
        Dim Sk_TableNameLH As String = String.Empty
        Dim Sk_Recs As ADODB.Recordset, Sk_Recs3 As ADODB.Recordset
        Dim Sk_SelectBillAdjST As String = String.Empty
        Dim Sk_sno As String = String.Empty
        Dim Sk_DelSno As String = String.Empty
        Dim Sk_SelectST As String = String.Empty
        Dim Sk_pyno As String = String.Empty
        Dim Sk_SelectDT As String = String.Empty
        Dim Sk_SnoSelect As String = String.Empty
        Dim Sk_STO As String = String.Empty
        Dim Sk_SelBT As String = String.Empty
        Dim sk_selectTt As String = String.Empty
        Dim Sk_InsBA As String = String.Empty

        With Sk_FrmBillCollection
            ' The checks run in order and only the first failing one is reported. The posting in
            ' the Else branch runs only when all of them pass.
            If .Text1.Text = "" Then
                MsgBox("Please Enter Serial No.", MsgBoxStyle.Information)
                .Text1.Focus()

            ElseIf Val(.Text1.Text) = 0 Then
                MsgBox("Serial No. Can not Be Zero.", MsgBoxStyle.Information)
                .Text1.Focus()

            ElseIf Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Serial Date.", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()

            ElseIf Not SK_ValidCashDisAccount(Sk_FrmBillCollection, Sk_STranno, Sk_CashDisAccess) Then
                MsgBox(Sk_STranno, MsgBoxStyle.Information)

                If Sk_CashDisAccess = 1 Then
                    .Text2.Focus()
                End If
                If Sk_CashDisAccess = 2 Then
                    .Text3.Focus()
                End If
                If Sk_CashDisAccess = 3 Then
                    .Text4.Focus()
                End If

            ElseIf Not SK_BillAdjAcceptAllowed(.MSHFlexGrid1) Then
                MsgBox("Nil Amount Can not Be Accepted.", MsgBoxStyle.Information)
                .MSHFlexGrid1.Focus()

            Else
                Sk_Recs = New ADODB.Recordset
                Sk_Recs3 = New ADODB.Recordset

                ' Text8 picks the ledger pair. A value of 1 uses the [Money] header table and
                ' Moneydetail, with authorisation code 15; any other value uses Voucher and
                ' Voucherdetail with code 4. Both the unwind pass and the posting pass below use
                ' these table names.
                If Val(.Text8.Text) = 1 Then
                    Sk_TableNameLH = "[Money]"
                    Sk_TableNameLD = "Moneydetail"
                    Sk_pyauth = 15
                Else
                    Sk_TableNameLH = "Voucher"
                    Sk_TableNameLD = "Voucherdetail"
                    Sk_pyauth = 4
                End If

                ' Sno is put in through Val, so the text can only produce a number. A non-numeric
                ' serial becomes 0.
                Sk_SelectBillAdjST = "Select * From BillAdjustment Where Sno = (" & Val(.Text1.Text) & ")"
                Sk_Recs.Open(Sk_SelectBillAdjST, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                ' The static cursor gives a usable RecordCount. Zero means this serial has never
                ' been accepted, so there is nothing to unwind.
                Sk_RecCount = Sk_Recs.RecordCount

                If Sk_RecCount > 0 Then
                    Do While Not Sk_Recs.EOF
                        ' TMno, Billdetails, BillAdjustments and BillType are each read with NULL
                        ' and empty both mapped to an empty string, so the Split calls below
                        ' always get a string.
                        If Not IsDBNull(Sk_Recs.Fields("TMno").Value) Then
                            If Sk_Recs.Fields("TMno").Value <> "" Then
                                Sk_TMSno = Sk_Recs.Fields("TMno").Value
                            Else
                                Sk_TMSno = ""
                            End If
                        Else
                            Sk_TMSno = ""
                        End If

                        If Not IsDBNull(Sk_Recs.Fields("Billdetails").Value) Then
                            If Sk_Recs.Fields("Billdetails").Value <> "" Then
                                Sk_Billdetails = Sk_Recs.Fields("Billdetails").Value
                            Else
                                Sk_Billdetails = ""
                            End If
                        Else
                            Sk_Billdetails = ""
                        End If
                        If Not IsDBNull(Sk_Recs.Fields("BillAdjustments").Value) Then
                            If Sk_Recs.Fields("BillAdjustments").Value <> "" Then
                                Sk_BillADJS = Sk_Recs.Fields("BillAdjustments").Value
                            Else
                                Sk_BillADJS = ""
                            End If
                        Else
                            Sk_BillADJS = ""
                        End If
                        If Not IsDBNull(Sk_Recs.Fields("BillType").Value) Then
                            If Sk_Recs.Fields("BillType").Value.ToString() <> "" Then
                                Sk_Billtype = Sk_Recs.Fields("BillType").Value
                            Else
                                Sk_Billtype = ""
                            End If
                        Else
                            Sk_Billtype = ""
                        End If

                        ' The four stored lists are parallel comma lists that the posting pass
                        ' further down wrote from grid columns 8, 9 and 10 and from the
                        ' entry-number list. Position n in each list describes the same bill.
                        Sk_pno = Split(Sk_TMSno, ",")
                        Sk_Billdetailsno = Split(Sk_Billdetails, ",")
                        Sk_BillADJ = Split(Sk_BillADJS, ",")
                        Sk_billT = Split(Sk_Billtype, ",")

                        ' The loop runs over the entry numbers, and the other three lists are
                        ' indexed at the same position.
                        For Sk_SnoK1 = LBound(Sk_pno) To UBound(Sk_pno)
                            ' Each adjustment entry is "credit/remainder". Only the credit part
                            ' before the slash is passed on. For example, "1000/50" gives 1000.
                            Sk_Billdetails3 = Split(Sk_BillADJ(Sk_SnoK1), "/")
                            Sk_BillAdjustment = Sk_Billdetails3(0)
                            Sk_BillDetailss = Sk_Billdetailsno(Sk_SnoK1)
                            Sk_BillTypeStr = Sk_billT(Sk_SnoK1)
                            Sk_TotalOutputPck = Sk_pno(Sk_SnoK1)

                            ' The unwind call passes 0 in place of the authorisation code and 1 as
                            ' the final flag. The posting call further down passes the table's
                            ' code (15 or 4) and 0.
                            Sk_UpdateBills(Sk_BillDetailss, Sk_BillAdjustment, Sk_BillTypeStr, Sk_TotalOutputPck, 0, .Text8.Text, 1)

                            ' Both the header and the detail rows of the old entry number are
                            ' deleted, so the same numbers can be rebuilt cleanly below. Quotes in
                            ' the number are doubled before it goes into the SQL text.
                            Sk_sno = "Delete * From " & Sk_TableNameLH & " Where Mno = '" & Replace(Sk_TotalOutputPck, "'", "''") & "'"
                            Sk_Recs3.Open(Sk_sno, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                            Sk_DelSno = "Delete * From " & Sk_TableNameLD & " Where Mno = '" & Replace(Sk_TotalOutputPck, "'", "''") & "'"
                            Sk_Recs3.Open(Sk_DelSno, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                        Next
                        ' The stored adjustment row is removed after its entries are unwound, so
                        ' the insert further down starts from no rows for this serial.
                        Sk_Recs.Delete()
                        Sk_Recs.MoveNext()
                    Loop
                End If
                ' The recordset variable is closed here because the posting pass below reopens it
                ' for each query.
                If Not Sk_Recs Is Nothing Then Sk_Recs.Close()

                Sk_BillDetailss = ""
                Sk_BillAdjustment = ""
                Sk_BillTypeStr = ""
                Sk_TotalOutputPck = ""

                ' Run once for the serial after the old data is gone and before any new rows are
                ' written.
                Call pmsessgballBillCollection.JK_AcceptAll(.Text1.Text, "BillAdjustment", .Handle.ToInt32)

                'User Log Details
                userLogProduct = New List(Of PmsUtl.UserLogModel)

                ' Row 0 is the grid header. A row is posted only when its Total in column 2 is
                ' above zero.
                For Sk_SnoK1 = 1 To .MSHFlexGrid1.Rows - 1
                    If Val(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 2)) > 0 Then
                        Sk_TMnoList = ""

                        ' Per-row comma lists are split into parallel arrays. Column 11 holds any
                        ' existing entry number per bill, 12 the payment mode, 13 the mode number,
                        ' 14 the mode date, 16 the clear date, 8 the bills, 9 the
                        ' "credit/remainder" pairs and 10 the bill types.
                        Sk_SeriesNoAppendNoArr = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 11), ",")
                        Sk_ctop = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 12), ",")
                        Sk_TMopno = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 13), ",")
                        Sk_TMopdate = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 14), ",")
                        Sk_tmclear = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 16), ",")
                        Sk_Billdetails = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 8), ",")
                        Sk_BillADJS = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 9), ",")
                        Sk_Billtype = Split(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 10), ",")

                        ' One pass per bill in column 8. The optional columns can be shorter than
                        ' this list, and each is checked against UBound before it is read.
                        For Sk_SeriesNoK = 0 To Sk_Billdetails.Length - 1
                            Sk_ItemCount = 0
                            Sk_TotalOutputPck = ""
                            ' An existing entry number for this bill is reused. A blank one makes
                            ' the code below generate a new number.
                            If Not UBound(Sk_SeriesNoAppendNoArr) < Sk_SeriesNoK Then
                                Sk_TotalOutputPck = Sk_SeriesNoAppendNoArr(Sk_SeriesNoK)
                            End If

                            ' The party code comes from grid column 7 and is used for both the
                            ' credit line and the BillAdjustment row.
                            Sk_PartyCode = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 7)
                            ' Worked example: "1000/50" gives credit 1000 and remainder 50, so
                            ' Sk_Amt = 1000 - 50 = 950. The entry then credits the party 1000 and
                            ' debits 950 plus 50, which balances.
                            Sk_ctmno = Split(Sk_BillADJS(Sk_SeriesNoK), "/")
                            Sk_CRAmount = 0
                            Sk_Remainamt = 0
                            Sk_CRAmount = Sk_ctmno(0)
                            Sk_Remainamt = Sk_ctmno(1)
                            Sk_Amt = Val(Sk_CRAmount) - Val(Sk_Remainamt)

                            Sk_BillDetailss = Sk_Billdetails(Sk_SeriesNoK)
                            Sk_BillAdjustment = Sk_CRAmount
                            Sk_BillTypeStr = Sk_Billtype(Sk_SeriesNoK)

                            ' When no mode is listed for this bill, it is treated as CASH. That
                            ' choice decides which account gets the main debit and sets Mop = "C"
                            ' on the header.
                            If Not UBound(Sk_ctop) < Sk_SeriesNoK Then
                                Sk_UpTMNo = Sk_ctop(Sk_SeriesNoK)
                            Else
                                Sk_UpTMNo = "CASH"
                            End If

                            If Not UBound(Sk_TMopno) < Sk_SeriesNoK Then
                                Sk_UpTMopno = Sk_TMopno(Sk_SeriesNoK)
                            Else
                                Sk_UpTMopno = ""
                            End If

                            If Not UBound(Sk_TMopdate) < Sk_SeriesNoK Then
                                Sk_UpTMopdate = Sk_TMopdate(Sk_SeriesNoK)
                            Else
                                Sk_UpTMopdate = ""
                            End If

                            If Not UBound(Sk_tmclear) < Sk_SeriesNoK Then
                                Sk_UpTMclear = Sk_tmclear(Sk_SeriesNoK)
                            Else
                                Sk_UpTMclear = ""
                            End If

                            ' Counts the detail lines written for this entry (one to three). The
                            ' count is stored in the header's noofitem field.
                            Sk_CMKR = 0

                            ' A bill with no positive credit writes nothing. It is also left out
                            ' of the entry-number list and the item count.
                            If Val(Sk_CRAmount) > 0 Then
                                '---multi Series no---
                                If Sk_TotalOutputPck.Trim = "" Then
                                    ' A new number comes from a separately initialised
                                    ' pmsEssGbNetAll. It is dated today, and the generated number
                                    ' is read back from the text of a throwaway TextBox.
                                    Dim Sk_pmsEssGbNetAll As New pmsEssGbNetAll
                                    Call Sk_pmsEssGbNetAll.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, Module1.RunFromNode, NOMISSINGINVONCLIENT)
                                    Dim Sk_MNo As New TextBox
                                    ' The number is generated against the [money] table's mno and
                                    ' mdate columns whichever ledger pair Text8 selected.
                                    ' JK_AcceptAll is then run on it.
                                    Call Sk_pmsEssGbNetAll.JK_NewMultiSeriesNo_All(Sk_MNo, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, Sk_FrmBillCollection.Handle.ToInt32, 1)
                                    Sk_TotalOutputPck = Sk_MNo.Text
                                    Sk_pmsEssGbNetAll.JK_AcceptAll(Sk_MNo.Text, "[money]", Sk_FrmBillCollection.Handle.ToInt32)
                                    ' Sk_SeriesNo is the table name followed by the new number.
                                    ' Once set, it makes the XXX delete further down run.
                                    Sk_SeriesNo = Sk_TableNameLH & Sk_TotalOutputPck
                                End If

                                ' The recordset is opened filtered on the entry number only to get
                                ' an updatable row set; AddNew then appends the credit line. Dates
                                ' come straight from the MaskEdBox1 text.
                                Sk_SelectST = "Select * From " & Sk_TableNameLD & " Where Mno = '" & Replace(Sk_TotalOutputPck, "'", "''") & "'"
                                Sk_Recs.Open(Sk_SelectST, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                                ' Credit line for the party. Cramount, Paid and padjustment all
                                ' carry the full credited amount.
                                Sk_Recs.AddNew()
                                Sk_Recs.Fields("Mno").Value = Sk_TotalOutputPck
                                Sk_Recs.Fields("Mdate").Value = .MaskEdBox1.Text
                                Sk_Recs.Fields("acctype").Value = "Cr"
                                Sk_Recs.Fields("Pcode").Value = Val(Sk_PartyCode)
                                Sk_Recs.Fields("Cramount").Value = Val(Sk_CRAmount)
                                Sk_Recs.Fields("Paid").Value = Val(Sk_CRAmount)
                                Sk_Recs.Fields("padjustment").Value = Val(Sk_CRAmount)
                                Sk_Recs.Update()
                                If Not Sk_Recs Is Nothing Then Sk_Recs.Close()
                                Sk_CMKR = Sk_CMKR + 1

                                ' The received part (credit minus remainder) is debited only when
                                ' positive. In the 1000/50 example this line carries 950.
                                If Val(Sk_Amt) > 0 Then
                                    Sk_pyno = "Select * From " & Sk_TableNameLD & " Where Mno = '" & Replace(Sk_TotalOutputPck, "'", "''") & "'"
                                    Sk_Recs.Open(Sk_pyno, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                    Sk_Recs.AddNew()
                                    Sk_Recs.Fields("Mno").Value = Sk_TotalOutputPck
                                    Sk_Recs.Fields("Mdate").Value = .MaskEdBox1.Text
                                    Sk_Recs.Fields("acctype").Value = "Dr"
                                    Sk_Recs.Fields("Dramount").Value = Val(Sk_Amt)
                                    ' This test is trimmed and upper-cased. Any mode other than
                                    ' CASH debits the account in Text5; CASH debits the account in
                                    ' Text10. The BillAdjustment row stores these as ChequeAccount
                                    ' and CashAccount.
                                    If Sk_UpTMNo.Trim.ToUpper() <> "CASH" Then
                                        Sk_Recs.Fields("Pcode").Value = Val(.Text5.Text)
                                    Else
                                        Sk_Recs.Fields("Pcode").Value = Val(.Text10.Text)
                                    End If
                                    Sk_Recs.Update()
                                    If Not Sk_Recs Is Nothing Then Sk_Recs.Close()
                                    Sk_CMKR = Sk_CMKR + 1
                                End If
                                ' The remainder is debited to the account in Text6, which the
                                ' BillAdjustment row stores as DisAccount. In the 1000/50 example
                                ' this line carries 50.
                                If Val(Sk_Remainamt) > 0 Then
                                    Sk_SelectDT = "Select * From " & Sk_TableNameLD & " Where Mno = '" & Replace(Sk_TotalOutputPck, "'", "''") & "'"
                                    Sk_Recs.Open(Sk_SelectDT, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                    Sk_Recs.AddNew()
                                    Sk_Recs.Fields("Mno").Value = Sk_TotalOutputPck
                                    Sk_Recs.Fields("Mdate").Value = .MaskEdBox1.Text
                                    Sk_Recs.Fields("acctype").Value = "Dr"
                                    Sk_Recs.Fields("Pcode").Value = Val(.Text6.Text)
                                    Sk_Recs.Fields("Dramount").Value = Val(Sk_Remainamt)
                                    Sk_Recs.Update()
                                    If Not Sk_Recs Is Nothing Then Sk_Recs.Close()
                                    Sk_CMKR = Sk_CMKR + 1
                                End If
                                ' When Text13 gives no salesperson, it is taken from the first
                                ' bill's invoice. Bill type DISTRIBUTION looks in Sale and
                                ' TRANSFEROUT in Transferout, matched on Invno.
                                If Val(.Text13.Text) = 0 Then
                                    Sk_SnoPers = 0
                                    Sk_SrlNoArr = Split(Sk_BillDetailss, ",")
                                    Sk_SrlNo = Sk_SrlNoArr(0)
                                    Sk_PrnoArr = Split(Sk_BillTypeStr, ",")
                                    Sk_Prno = Sk_PrnoArr(0)

                                    ' The bill-type match is case-insensitive through UCase and
                                    ' ToUpper.
                                    If UCase(Sk_Prno) = "DISTRIBUTION" Then
                                        Sk_SnoSelect = "Select * From Sale Where Invno = '" & Replace(Sk_SrlNo, "'", "''") & "'"
                                        Sk_Recs.Open(Sk_SnoSelect, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    ElseIf Sk_Prno.ToUpper = "TRANSFEROUT" Then
                                        Sk_STO = "Select * From Transferout Where Invno = '" & Replace(Sk_SrlNo, "'", "''") & "'"
                                        Sk_Recs.Open(Sk_STO, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If

                                    ' A NULL salespersonno maps to 0.
                                    If Not IsDBNull(Sk_Recs.Fields("salespersonno").Value) Then
                                        Sk_SnoPers = Sk_Recs.Fields("salespersonno").Value
                                    Else
                                        Sk_SnoPers = 0
                                    End If

                                    If Not Sk_Recs Is Nothing Then Sk_Recs.Close()
                                Else
                                    Sk_SnoPers = Val(.Text13.Text)
                                End If

                                ' The header for this entry number is edited if it exists,
                                ' otherwise added. This lets a reused entry number from column 11
                                ' keep its existing header row.
                                Sk_SelBT = "Select * From " & Sk_TableNameLH & " Where Mno = '" & Replace(Sk_TotalOutputPck, "'", "''") & "'"
                                Sk_Recs.Open(Sk_SelBT, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                                Sk_RecCount = Sk_Recs.RecordCount
                                ' Sk_RecCount is reused here for the header query. It also selects
                                ' Update or UpdateBatch below.
                                If Sk_RecCount = 0 Then
                                    Sk_Recs.AddNew()
                                End If

                                Sk_Recs.Fields("Mno").Value = Sk_TotalOutputPck
                                Sk_Recs.Fields("Mdate").Value = .MaskEdBox1.Text
                                Sk_Recs.Fields("CSNO").Value = Sk_TotalOutputPck
                                Sk_Recs.Fields("SeriesName").Value = ""

                                ' These mode tests are trimmed but case-sensitive. A mode spelled
                                ' in another case, or any other value, leaves Mop unset on a new
                                ' header.
                                If Sk_UpTMNo.Trim = "CASH" Then
                                    Sk_Recs.Fields("Mop").Value = "C"
                                End If

                                If Sk_UpTMNo.Trim = "CHEQUE" Then
                                    Sk_Recs.Fields("Mop").Value = "H"
                                End If

                                If Sk_UpTMNo.Trim = "DRAFT" Then
                                    Sk_Recs.Fields("Mop").Value = "D"
                                End If

                                If Sk_UpTMNo.Trim = "ECS" Then
                                    Sk_Recs.Fields("Mop").Value = "E"
                                End If

                                If Sk_UpTMopno.Trim <> "" Then
                                    Sk_Recs.Fields("Mopno").Value = LTrim(RTrim(Sk_UpTMopno))
                                End If
                                If Sk_UpTMopdate.Trim <> "" Then
                                    ' The mode date and the clear date are written only when
                                    ' IsDate accepts the text. Anything else leaves those fields
                                    ' untouched.
                                    If IsDate(Sk_UpTMopdate) Then
                                        Sk_Recs.Fields("Mopdate").Value = Sk_UpTMopdate
                                    End If
                                End If
                                If Sk_UpTMclear.Trim <> "" Then
                                    If IsDate(Sk_UpTMclear) Then
                                        Sk_Recs.Fields("Cleardate").Value = Sk_UpTMclear
                                    End If
                                End If

                                ' FromWhere is set to 8 on every header row written by this
                                ' routine.
                                Sk_Recs.Fields("noofitem").Value = Val(Sk_CMKR)
                                Sk_Recs.Fields("Salespersonno").Value = Val(Sk_SnoPers)
                                Sk_Recs.Fields("Collectedby").Value = Val(.Text17.Text)
                                Sk_Recs.Fields("FromWhere").Value = 8

                                ' A newly added row is saved with Update. An existing row is saved
                                ' through UpdateBatch on the current record only.
                                If Sk_RecCount = 0 Then
                                    Sk_Recs.Update()
                                Else
                                    Sk_Recs.UpdateBatch(AffectEnum.adAffectCurrent)
                                End If

                                If Sk_RecCount = 0 Then
                                    Sk_Recs.Update()
                                Else
                                    Sk_Recs.UpdateBatch(AffectEnum.adAffectCurrent)
                                End If

                                If Not Sk_Recs Is Nothing Then Sk_Recs.Close()

                                ' The bill is posted with the table's authorisation code (15 for
                                ' Money, 4 for Voucher) and 0 as the final flag.
                                Sk_UpdateBills(Sk_BillDetailss, Sk_BillAdjustment, Sk_BillTypeStr, Sk_TotalOutputPck, Sk_pyauth, .Text8.Text, 0)

                                Sk_V_StartNo = 5
                                ' The first argument is in parentheses, so it is passed as a
                                ' temporary value. Only the second argument can receive changes
                                ' through a ByRef parameter.
                                Call SK_CheckMultiStrSno_No((Sk_TotalOutputPck), Sk_TotalOutputPck, "mno", "", "[money]", G_Con)

                                ' Runs only when a new entry number was generated, using the
                                ' table-plus-number string built at that point. The quote-doubling
                                ' keeps it a single string literal.
                                If Sk_SeriesNo.Trim <> "" Then
                                    sk_selectTt = "Delete * From XXX Where Sno = '" & Replace(Sk_SeriesNo, "'", "''") & "'"
                                    Sk_Recs.Open(sk_selectTt, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                                End If

                                ' Builds the comma list of entry numbers for this grid row. It is
                                ' stored in TMNO, and the unwind pass reads it back on the next
                                ' accept of this serial.
                                If Sk_TMnoList = "" Then
                                    Sk_TMnoList = Sk_TotalOutputPck
                                Else
                                    Sk_TMnoList = Sk_TMnoList & "," & Sk_TotalOutputPck
                                End If

                                Sk_ItemCount = Sk_ItemCount + 1
                            End If

                        Next
                        ' A BillAdjustment row is written for the grid row only when the item
                        ' count is above zero after the bill loop.
                        If Val(Sk_ItemCount) > 0 Then
                            ' The rows for this serial were deleted earlier, so this open is only
                            ' used to get an updatable recordset for AddNew.
                            Sk_InsBA = "Select * From BillAdjustment Where Sno = (" & Val(.Text1.Text) & ")"

                            Sk_Recs.Open(Sk_InsBA, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            Sk_Recs.AddNew()
                            Sk_Recs.Fields("Sno").Value = Val(.Text1.Text)
                            Sk_Recs.Fields("Sdate").Value = .MaskEdBox1.Text

                            ' Same blank-mask test as MaskEdBox1. Typedate is left unset when the
                            ' date is empty.
                            If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                                Sk_Recs.Fields("Typedate").Value = .MaskEdBox2.Text
                            End If

                            ' A cheque number in grid column 4 marks the row as "H"; a blank one
                            ' marks it "C". The same column fills Mopno below.
                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 4).ToString.Trim <> "" Then
                                Sk_Recs.Fields("Mop").Value = "H"
                            Else
                                Sk_Recs.Fields("Mop").Value = "C"
                            End If

                            Sk_Recs.Fields("CashAccount").Value = Val(.Text10.Text)
                            Sk_Recs.Fields("ChequeAccount").Value = Val(.Text5.Text)
                            Sk_Recs.Fields("DisAccount").Value = Val(.Text6.Text)
                            Sk_Recs.Fields("Pcode").Value = Val(Sk_PartyCode)

                            Sk_Recs.Fields("Total").Value = Val(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 2))
                            Sk_Recs.Fields("Discount").Value = Val(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 3))
                            Sk_Recs.Fields("Gross").Value = Val(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 6))

                            Sk_Recs.Fields("Mno").Value = Sk_TotalOutputPck

                            ' Option1 stores Type 1; anything else stores 2.
                            If .Option1.Checked = True Then
                                Sk_Recs.Fields("Type").Value = 1
                            Else
                                Sk_Recs.Fields("Type").Value = 2
                            End If

                            Sk_Recs.Fields("Salespersonno").Value = Val(.Text13.Text)
                            Sk_Recs.Fields("districtno").Value = Val(.Text14.Text)

                            If .Text15.Text.ToString.Trim <> "" Then
                                Sk_Recs.Fields("Billseries").Value = .Text15.Text.ToString.Trim
                            Else
                                Sk_Recs.Fields("Billseries").Value = System.DBNull.Value
                            End If

                            ' Columns 8, 9 and 10 are stored trimmed, or as NULL when blank. These
                            ' are the lists the unwind pass splits apart on a later accept.
                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 8).ToString.Trim <> "" Then
                                Sk_Recs.Fields("Billdetails").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 8).ToString.Trim
                            Else
                                Sk_Recs.Fields("Billdetails").Value = System.DBNull.Value
                            End If

                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 9).ToString.Trim <> "" Then
                                Sk_Recs.Fields("BillAdjustments").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 9).ToString.Trim
                            Else
                                Sk_Recs.Fields("BillAdjustments").Value = System.DBNull.Value
                            End If

                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 10).ToString.Trim <> "" Then
                                Sk_Recs.Fields("BillType").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 10).ToString.Trim
                            Else
                                Sk_Recs.Fields("BillType").Value = System.DBNull.Value
                            End If

                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 12).ToString.Trim <> "" Then
                                Sk_Recs.Fields("TMOP").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 12).ToString.Trim
                            End If
                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 13).ToString.Trim <> "" Then
                                Sk_Recs.Fields("TMOPNO").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 13).ToString.Trim
                            End If

                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 14).ToString.Trim <> "" Then
                                Sk_Recs.Fields("TMOPDATE").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 14).ToString.Trim
                            End If

                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 16).ToString.Trim <> "" Then
                                Sk_Recs.Fields("TCLEARDATE").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 16).ToString.Trim
                            End If

                            ' TMNO holds the entry numbers generated or reused for this row, in
                            ' bill order. Only bills with a positive credit are included.
                            If Sk_TMnoList.Trim <> "" Then
                                Sk_Recs.Fields("TMNO").Value = Sk_TMnoList.Trim
                            End If

                            If .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 4).ToString.Trim <> "" Then
                                Sk_Recs.Fields("Mopno").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 4).ToString.Trim
                            End If
                            If IsDate(.MSHFlexGrid1.TextMatrix(Sk_SnoK1, 5)) Then
                                Sk_Recs.Fields("Mopdate").Value = .MSHFlexGrid1.TextMatrix(Sk_SnoK1, 5)
                            End If

                            ' Collectedby takes the number in Text17 only when Text16 is not
                            ' blank, and 0 otherwise.
                            If .Text16.Text.ToString.Trim <> "" Then
                                Sk_Recs.Fields("Collectedby").Value = Val(.Text17.Text)
                            Else
                                Sk_Recs.Fields("Collectedby").Value = 0
                            End If

                            If Sk_RecCount = 0 Then
                                Sk_Recs.Update()
                            Else
                                Sk_Recs.UpdateBatch(AffectEnum.adAffectCurrent)
                            End If

                            If Sk_RecCount = 0 Then
                                Sk_Recs.Update()
                            Else
                                Sk_Recs.UpdateBatch(AffectEnum.adAffectCurrent)
                            End If

                            If Not Sk_Recs Is Nothing Then Sk_Recs.Close()

                        End If
                    End If

                    ' One user-log entry is added per data row of the grid, inside the row loop
                    ' but outside the positive-total check.
                    userLogProduct.Add(New PmsUtl.UserLogModel(Val(Sk_PartyCode), "", 0, 0, "N", 0))
                Next

                ' When the button caption is "&Accept", the next BillAdjustment serial is
                ' generated into Text1 for the Sdate in MaskEdBox1. Otherwise focus just goes back
                ' to Text1.
                If .Command3.Text = "&Accept" Then
                    Call pmsessgballBillCollection.JK_NewMultiSeriesNo_All(.Text1, "", .MaskEdBox1.Text, .Text7.Text, "BillAdjustment", "Sno", "Sdate", False, 0, .Handle.ToInt32, 0)
                    If .Option1.Checked = True Then
                        .Option1.Focus()
                    End If
                    If .Option2.Checked = True Then
                        .Option2.Focus()
                    End If
                Else
                    .Text1.Focus()
                End If
            End If
        End With

        ' Every local is reset before exit. The routine keeps no state between calls apart from
        ' the module-level pmsEssGbNetAll instance.
        Sk_V_StartNo = Nothing
        Sk_Prno = Nothing
        Sk_PrnoArr = Nothing
        Sk_SrlNo = Nothing
        Sk_SrlNoArr = Nothing
        Sk_SnoPers = Nothing
        Sk_SeriesNo = Nothing
        Sk_CMKR = Nothing
        Sk_UpTMclear = Nothing
        Sk_UpTMopdate = Nothing
        Sk_UpTMopno = Nothing
        Sk_UpTMNo = Nothing
        Sk_Amt = Nothing
        Sk_Remainamt = Nothing
        Sk_CRAmount = Nothing
        Sk_ctmno = Nothing
        Sk_PartyCode = Nothing
        Sk_ItemCount = Nothing
        Sk_SeriesNoK = Nothing
        Sk_tmclear = Nothing
        Sk_TMopdate = Nothing
        Sk_TMopno = Nothing
        Sk_ctop = Nothing
        Sk_TMnoList = Nothing
        Sk_TotalOutputPck = Nothing
        Sk_BillTypeStr = Nothing
        Sk_BillDetailss = Nothing
        Sk_BillAdjustment = Nothing
        Sk_Billdetails3 = Nothing
        Sk_SnoK1 = Nothing
        Sk_billT = Nothing
        Sk_BillADJ = Nothing
        Sk_Billdetailsno = Nothing
        Sk_pno = Nothing
        Sk_Billtype = Nothing
        Sk_BillADJS = Nothing
        Sk_Billdetails = Nothing
        Sk_SeriesNoAppendNoArr = Nothing
        Sk_RecCount = Nothing
        Sk_pyauth = Nothing
        Sk_TableNameLD = Nothing
        Sk_CashDisAccess = Nothing
        Sk_STranno = Nothing
        Sk_TableNameLH = Nothing
        Sk_Recs = Nothing
        Sk_Recs3 = Nothing
        Sk_SelectBillAdjST = Nothing
        Sk_sno = Nothing
        Sk_DelSno = Nothing
        Sk_SelectST = Nothing
        Sk_pyno = Nothing
        Sk_SelectDT = Nothing
        Sk_SnoSelect = Nothing
        Sk_STO = Nothing
        Sk_SelBT = Nothing
        sk_selectTt = Nothing
        Sk_InsBA = Nothing

        Exit Sub
' Error target for On Error GoTo. Resume Next sends control back to the statement after the one
' that raised the error.
ToExit:
        Resume Next

    End Sub

End Module
