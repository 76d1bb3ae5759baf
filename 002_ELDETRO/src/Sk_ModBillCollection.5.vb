' Saves a bill-collection entry from the form. After validating the serial, date, item count and
' accounts, it removes whatever was saved earlier under the same serial number, then posts each
' grid row as a receipt voucher (a header row plus detail lines) and records one BillAdjustment
' row per posted grid row. Removal depends on the comma lists that posting writes into each
' BillAdjustment row: voucher numbers in Mno, bills in Billdetails, amounts in BillAdjustments and
' bill types in BillType. These are read back position by position to call Sk_UpdateBills again
' and delete the voucher rows. Queries keyed by a voucher or invoice number go through
' Sk_BillCollCommand, which binds that value to the single ? placeholder.
Imports ADODB
Imports Microsoft.Vbe.Interop


Partial Module Sk_ModBillCollection

    ''' <summary>
    ''' The form is the only input. Results go to the database and back to the form (a new serial in
    ''' Text1 and focus changes), and nothing is returned. Form fields are read throughout the save,
    ''' so they must hold the final values before the call.
    ''' </summary>
    Public Sub Sk_AcceptCurrBillColl(ByVal Sk_FrmBillCollection As Sk_FrmBillCollection)
        ' Any runtime error jumps to Err_BTNCurrencyAccept, which resumes at the statement after
        ' the failing one. A failed read or write is therefore skipped and the save carries on
        ' with the following steps.
        On Error GoTo Err_BTNCurrencyAccept
        Dim Trans As Integer
        Dim Cashno, Desin As Integer
        Dim Taccode As Integer
        Dim TableRs As ADODB.Recordset
        Dim TableFName, TvouFName, Tstr1 As String
        Dim Tkey, Tno, TDELNARR, TChnarr, TcnArr As String
        ' These hold arrays after Split in the removal pass, and comma-joined strings while the
        ' posting pass builds the lists.
        Dim TBillList, Flist, AssignString As Object
        Dim v As Integer
        Dim Stemp, Mno As String
        Dim Tdisamt, Tgross, Ttotal As Double
        Dim TchqR As ADODB.Recordset
        Dim newarr(), Narr() As String
        Dim Tamt As Double
        Dim Tbno, Tbamt, Tsamt1 As String
        Dim CBREC As Integer
        Dim Dummy As String
        Dim TSql As String
        Dim Tinvty, Tinvno As String
        Dim Taamount As Double
        Dim rsTmp As String
        Dim TotalCSAmt, DisAccnt As Integer
        Dim TotnoofItm As Integer
        Dim TTQERY, SQLSTR As String

        ' Checks run in order and stop at the first failure, moving focus to the field to correct.
        ' Nothing is written to the database until all of them pass.
        If Sk_FrmBillCollection.Text1.Text = "" Then
            MsgBox("Please Enter Serial No.", MsgBoxStyle.Information)
            Sk_FrmBillCollection.Text1.Focus()
            Exit Sub
        ElseIf Val(Sk_FrmBillCollection.Text1.Text) = 0 Then
            MsgBox("Serial No. Can not Be Zero.", MsgBoxStyle.Information)
            Sk_FrmBillCollection.Text1.Focus()
            Exit Sub
        ElseIf Replace(Sk_FrmBillCollection.MaskEdBox1.Text, " ", "") = "//" Then
            MsgBox("Please Enter Serial Date.", MsgBoxStyle.Information)
            Sk_FrmBillCollection.MaskEdBox1.Focus()
            Exit Sub
        ElseIf Val(Sk_FrmBillCollection.Label12.Text) = 0 Then
            MsgBox("No Items Found To Save.", vbOKOnly)
            Sk_FrmBillCollection.MaskEdBox2.Focus()
            Exit Sub
        Else
            ' On failure the message in Dummy is shown, and DisAccnt (1, 2 or 3) picks whether
            ' Text2, Text3 or Text4 takes focus. Any other value just ends without saving.
            If Not Sk_ModBillCollection.SK_ValidCashDisAccount(Sk_FrmBillCollection, Dummy, DisAccnt) Then
                MsgBox(Dummy, MsgBoxStyle.Information)
                If DisAccnt = 1 Then
                    Sk_FrmBillCollection.Text2.Focus()
                    Exit Sub
                End If
                If DisAccnt = 2 Then
                    Sk_FrmBillCollection.Text3.Focus()
                    Exit Sub
                End If
                If DisAccnt = 3 Then
                    Sk_FrmBillCollection.Text4.Focus()
                    Exit Sub
                End If
            Else
                TableRs = New ADODB.Recordset
                TchqR = New ADODB.Recordset
                ' Text8 = 1 sends vouchers to the money tables with transaction code 15; any other
                ' value uses the voucher tables with code 4. The code is later passed to
                ' Sk_UpdateBills for every posted voucher.
                If Val(Sk_FrmBillCollection.Text8.Text) = 1 Then
                    TvouFName = "[Money]"
                    TableFName = "Moneydetail"
                    Trans = 15
                Else
                    TvouFName = "Voucher"
                    TableFName = "Voucherdetail"
                    Trans = 4
                End If

                ' The serial goes in through Val as a plain number. Cursor type 3 (static) gives a
                ' usable RecordCount, and lock type 2 (pessimistic) allows the rows to be deleted
                ' below.
                Tstr1 = "Select * From BillAdjustment Where Sno = (" & Val(Sk_FrmBillCollection.Text1.Text) & ")"
                TableRs.Open(Tstr1, G_Con, 3, 2)
                Desin = TableRs.RecordCount
                If Desin > 0 Then
                    'only delete here
                    While TableRs.EOF <> True
                        ' Each of the four list fields is read the same way: a null or empty value
                        ' becomes "", so Split below always gets a string.
                        If IsDBNull(TableRs.Fields("Mno").Value) = False Then
                            If TableRs.Fields("Mno").Value.ToString <> "" Then
                                TcnArr = TableRs.Fields("Mno").Value
                            Else
                                TcnArr = ""
                            End If
                        Else
                            TcnArr = ""
                        End If

                        If IsDBNull(TableRs.Fields("Billdetails").Value) = False Then
                            If TableRs.Fields("Billdetails").Value.ToString <> "" Then
                                TChnarr = TableRs.Fields("Billdetails").Value
                            Else
                                TChnarr = ""
                            End If
                        Else
                            TChnarr = ""
                        End If

                        If IsDBNull(TableRs.Fields("BillAdjustments").Value) = False Then
                            If TableRs.Fields("BillAdjustments").Value.ToString <> "" Then
                                TDELNARR = TableRs.Fields("BillAdjustments").Value
                            Else
                                TDELNARR = ""
                            End If
                        Else
                            TDELNARR = ""
                        End If

                        If IsDBNull(TableRs.Fields("BillType").Value) = False Then
                            If TableRs.Fields("BillType").Value.ToString <> "" Then
                                Tkey = TableRs.Fields("BillType").Value
                            Else
                                Tkey = ""
                            End If
                        Else
                            Tkey = ""
                        End If

                        ' The four lists are parallel: the item at position v in each belongs to
                        ' the same posted voucher, exactly as the posting pass appends them. For
                        ' example, Mno "101,102" with Billdetails "55,55" means vouchers 101 and
                        ' 102 were both applied to bill 55.
                        Narr = Split(TcnArr, ",", -1)
                        TBillList = Split(TChnarr, ",", -1)
                        Flist = Split(TDELNARR, ",", -1)
                        AssignString = Split(Tkey, ",", -1)

                        ' Check for upper bound
                        For v = LBound(Narr) To UBound(Narr)
                            Tbno = TBillList(v)
                            Tbamt = Flist(v)
                            Tsamt1 = AssignString(v)
                            Mno = Narr(v)

                            ' Called with transaction code 0 and a last argument of 1, where the
                            ' posting pass below passes Trans and 0. It uses the bill number,
                            ' amount, bill type and voucher number that the posting call stored.
                            Call Sk_UpdateBills(Tbno, Tbamt, Tsamt1, Mno, 0, Sk_FrmBillCollection.Text8.Text, 1)

                            ' The voucher header table and its detail table both lose every row
                            ' for that voucher number. Opening a recordset on a DELETE command
                            ' runs the statement; no rows come back.
                            TTQERY = "Delete * From " & TvouFName & " Where Mno = ?"
                            TchqR.Open(Sk_BillCollCommand(TTQERY, Mno), , 2, -1)

                            SQLSTR = "Delete * From " & TableFName & " Where Mno = ?"
                            TchqR.Open(Sk_BillCollCommand(SQLSTR, Mno), , 2, -1)
                        Next

                        ' The BillAdjustment row is deleted only after all of its vouchers have
                        ' been handled, then the cursor moves to the next row with the same
                        ' serial.
                        TableRs.Delete()
                        TableRs.MoveNext()
                    End While
                End If
                If TableRs IsNot Nothing Then TableRs.Close()
                ' Cleared so the posting pass does not inherit values from the removal pass.
                Tbno = ""
                Tbamt = ""
                Tsamt1 = ""
                Mno = ""

                pmsessgballBillCollection.JK_AcceptAll(Sk_FrmBillCollection.Text1.Text, "BillAdjustment", Sk_FrmBillCollection.Handle.ToInt32())
                ' Row 0 of the grid is the header, so data rows run from 1 to Rows-1. Columns used
                ' include: 6 total, 7 discount, 8 mode of payment, 11 cheque amount, 13 gross, 14
                ' earlier voucher numbers, 15 bill number, 16 bill type and 17 the party code used
                ' as Pcode.
                For TotnoofItm = 1 To Sk_FrmBillCollection.MSHFlexGrid1.Rows - 1
                    Tamt = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 11))
                    Tgross = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 13))

                    Mno = ""
                    ' A CASH/CHEQUE row whose cheque amount is positive and below its gross is
                    ' split into two vouchers. The cash part is posted inside this branch; the
                    ' cheque part is posted by the shared code after it.
                    If (Tamt > 0) And (Val(Tgross) > Val(Tamt)) And (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CASH/CHEQUE") Then
                        Dummy = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 14)
                        newarr = Split(Dummy, ",", -1, CompareMethod.Binary)
                        Mno = newarr(0)
                        Cashno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 17)
                        ' Cash part = total − cheque − discount. For example, total 1000, cheque
                        ' 600 and discount 50 give 350.
                        Taamount = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 6)) - Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 11)) - Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 7))
                        If Val(Taamount) > 0 Then
                            ' When column 14 gave no first number, a new one is drawn from the
                            ' voucher table's series for the entry date. rsTmp then keeps table
                            ' name plus number for the XXX cleanup further down.
                            If Mno.Trim = "" Then
                                Mno = SK_NewMultiSeriesNo("", "Mno", TvouFName, G_Con, Sk_FrmBillCollection.MaskEdBox1.Text, "Mdate", 0)
                                rsTmp = String.Concat(TvouFName & Mno)
                            End If
                            Stemp = "Select * From " & TableFName & " Where Mno = ?"
                            TableRs.Open(Sk_BillCollCommand(Stemp, Mno), , 3, 2)
                            ' The cash voucher gets a credit line to the row's party and a debit
                            ' line to the account in Text10, both for Taamount, so its two lines
                            ' balance (350 each in the example).
                            TableRs.AddNew()
                            TableRs.Fields("Mno").Value = Mno
                            TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                            TableRs.Fields("acctype").Value = "Cr"
                            TableRs.Fields("Pcode").Value = Val(Cashno)
                            TableRs.Fields("Cramount").Value = Val(Taamount)
                            TableRs.Fields("Paid").Value = Val(Taamount)
                            TableRs.Fields("padjustment").Value = Val(Taamount)
                            TableRs.Update()
                            If TableRs IsNot Nothing Then TableRs.Close()

                            Stemp = "Select * From " & TableFName & " Where Mno = ?"
                            TableRs.Open(Sk_BillCollCommand(Stemp, Mno), , 3, 2)
                            TableRs.AddNew()
                            TableRs.Fields("Mno").Value = Mno
                            TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                            TableRs.Fields("acctype").Value = "Dr"
                            TableRs.Fields("Pcode").Value = Val(Sk_FrmBillCollection.Text10.Text)
                            TableRs.Fields("Dramount").Value = Val(Taamount)
                            TableRs.Update()
                            If TableRs IsNot Nothing Then TableRs.Close()
                            'changes for more than one cash and discount account use Flge for will enter to salepersonwise
                            If Val(Sk_FrmBillCollection.Text13.Text) = 0 Then
                                Taccode = 0
                                Tinvno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 15)
                                Tinvty = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 16)
                                ' Only the DISTRIBUTION and TRANSFEROUT bill types have a source
                                ' table here, and the comparison ignores case.
                                If Tinvty.ToUpper = "DISTRIBUTION" Then
                                    TSql = "Select * From Sale Where Invno = ?"
                                    TableRs.Open(Sk_BillCollCommand(TSql, Tinvno), , 3, -1)
                                ElseIf Tinvty.ToUpper = "TRANSFEROUT" Then
                                    TSql = "Select * From Transferout Where Invno = ?"
                                    TableRs.Open(Sk_BillCollCommand(TSql, Tinvno), , 3, -1)
                                End If
                                If IsDBNull(TableRs.Fields("salespersonno").Value) = False Then
                                    Taccode = TableRs.Fields("salespersonno").Value
                                Else
                                    Taccode = 0
                                End If
                                If TableRs IsNot Nothing Then TableRs.Close()
                            Else
                                Taccode = Val(Sk_FrmBillCollection.Text13.Text)
                            End If

                            'changed to check the records in database if not exist add blank record
                            Stemp = "Select * From " & TvouFName & " Where Mno = ?"
                            ' If a header already exists for this number it is reused and these
                            ' fields are overwritten; otherwise a new row is added. The static
                            ' cursor makes RecordCount reliable for that choice.
                            TableRs.Open(Sk_BillCollCommand(Stemp, Mno), , 3, 2)
                            Desin = TableRs.RecordCount
                            If Desin = 0 Then
                                TableRs.AddNew()
                            End If
                            TableRs.Fields("Mno").Value = Mno
                            TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                            TableRs.Fields("Mop").Value = "C"
                            ' Two items, matching the credit and debit lines just written for the
                            ' cash part.
                            TableRs.Fields("noofitem").Value = 2
                            TableRs.Fields("SalesPersonNo").Value = Val(Taccode)
                            TableRs.Fields("Collectedby").Value = Val(Sk_FrmBillCollection.Text17.Text)
                            TableRs.Fields("FromWhere").Value = 8
                            TableRs.Fields("CSNO").Value = Mno
                            TableRs.Fields("SeriesName").Value = ""
                            If Desin = 0 Then
                                TableRs.Update()
                            Else
                                TableRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            If Desin = 0 Then
                                TableRs.Update()
                            Else
                                TableRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            If TableRs IsNot Nothing Then TableRs.Close()

                            ' The cash voucher is applied to the bill for the cash amount. Its
                            ' values seed the four lists, so the cheque voucher's values are
                            ' appended after them at the next position.
                            Tbno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 15)
                            Tbamt = Taamount
                            Tsamt1 = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 16)
                            Call Sk_UpdateBills(Tbno, Tbamt, Tsamt1, Mno, Trans, Sk_FrmBillCollection.Text8.Text, 0)

                            TBillList = Tbno
                            Flist = Tbamt
                            AssignString = Tsamt1
                            Tno = Mno
                            Mno = ""

                            ' rsTmp is non-empty only when a number was drawn for this save, and
                            ' its row in XXX is removed by that table-and-number key.
                            If Trim(rsTmp) <> "" Then
                                TTQERY = "Delete * From XXX Where Sno = ?"
                                TableRs.Open(Sk_BillCollCommand(TTQERY, rsTmp), , 2, -1)
                            End If
                            ' The cheque voucher credits cheque plus discount, debits the cheque
                            ' amount and debits the discount. In the example that is a credit of
                            ' 650, a debit of 600 and a debit of 50.
                            Taamount = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 11)) + Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 7))
                            Tdisamt = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 7))
                            Ttotal = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 11))

                            ' The cheque voucher reuses the second number from column 14 when the
                            ' row was saved before as a split.
                            Mno = newarr(1)
                        Else
                            ' CASH/CHEQUE rows whose cash part is zero or less are posted whole,
                            ' like any other row, and their lists start empty.
                            Dummy = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 14)
                            newarr = Split(Dummy, ",", -1, CompareMethod.Binary)
                            Mno = newarr(0)
                            Cashno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 17)
                            Taamount = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 6))
                            Tdisamt = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 7))
                            Ttotal = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 13))
                            Tno = ""
                            TBillList = ""
                            Flist = ""
                            AssignString = ""
                        End If
                    Else
                        ' Other rows credit the full total and debit gross and discount
                        ' separately. For example, total 1000, discount 50 and gross 950 give a
                        ' credit of 1000 against debits of 950 and 50.
                        Dummy = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 14)
                        newarr = Split(Dummy, ",", -1, CompareMethod.Binary)
                        Mno = newarr(0)
                        Cashno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 17)
                        Taamount = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 6))
                        Tdisamt = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 7))
                        Ttotal = CDbl(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 13))
                        Tno = ""
                        TBillList = ""
                        Flist = ""
                        AssignString = ""
                    End If

                    ' CBREC counts the detail lines written for this voucher (one to three) and is
                    ' stored in the header as noofitem.
                    CBREC = 0

                    ' Rows with nothing to credit are skipped entirely: no voucher, no bill update
                    ' and no BillAdjustment row.
                    If Val(Taamount) > 0 Then

                        ' A missing number is drawn for the [money] table and the current date
                        ' (Now, not the entry date), through a TextBox created only to receive it.
                        If Mno.Trim = "" Then
                            Dim GD As New pmsEssGbNetAll()
                            GD.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                            Dim TNewNo As New TextBox
                            GD.JK_NewMultiSeriesNo_All(TNewNo, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, Sk_FrmBillCollection.Handle.ToInt32(), 1)
                            Mno = TNewNo.Text
                            GD.JK_AcceptAll(TNewNo.Text, "[money]", Sk_FrmBillCollection.Handle.ToInt32())
                            rsTmp = String.Concat(TvouFName & Mno)
                        End If

                        ' All detail lines of the voucher go through this one recordset, and each
                        ' AddNew/Update pair appends a line under the same Mno.
                        Stemp = "Select * From " & TableFName & " Where Mno = ?"
                        TableRs.Open(Sk_BillCollCommand(Stemp, Mno), , 3, 2)

                        TableRs.AddNew()
                        TableRs.Fields("Mno").Value = Mno
                        TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                        TableRs.Fields("acctype").Value = "Cr"
                        TableRs.Fields("Pcode").Value = Val(Cashno)
                        TableRs.Fields("Cramount").Value = Val(Taamount)
                        TableRs.Fields("Paid").Value = Val(Taamount)
                        TableRs.Fields("padjustment").Value = Val(Taamount)
                        TableRs.Update()
                        CBREC = CBREC + 1
                        TotalCSAmt = TotalCSAmt + 1

                        ' The gross is debited to the cheque account in Text5, except for plain
                        ' CASH rows, which debit the cash account in Text10. A zero gross writes
                        ' no debit line.
                        If Val(Ttotal) > 0 Then
                            TableRs.AddNew()
                            TableRs.Fields("Mno").Value = Mno
                            TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                            TableRs.Fields("acctype").Value = "Dr"
                            TableRs.Fields("Dramount").Value = Val(Ttotal)
                            If (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim <> "CASH") Then
                                TableRs.Fields("Pcode").Value = Val(Sk_FrmBillCollection.Text5.Text)
                            Else
                                TableRs.Fields("Pcode").Value = Val(Sk_FrmBillCollection.Text10.Text)
                            End If
                            TableRs.Update()
                            CBREC = CBREC + 1
                            TotalCSAmt = TotalCSAmt + 1

                        End If
                        ' The discount goes to the account in Text6 and only when positive, so a
                        ' row without discount gets two lines, or one if gross is also zero.
                        If Val(Tdisamt) > 0 Then

                            TableRs.AddNew()
                            TableRs.Fields("Mno").Value = Mno
                            TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                            TableRs.Fields("acctype").Value = "Dr"
                            TableRs.Fields("Pcode").Value = Val(Sk_FrmBillCollection.Text6.Text)
                            TableRs.Fields("Dramount").Value = Val(Tdisamt)
                            TableRs.Update()
                            CBREC = CBREC + 1
                            TotalCSAmt = TotalCSAmt + 1

                        End If
                        If TableRs IsNot Nothing Then TableRs.Close()
                        'changes for more than one cash and discount account use Flge for will enter to salepersonwise
                        If Val(Sk_FrmBillCollection.Text13.Text) = 0 Then
                            Taccode = 0
                            Tinvno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 15)
                            Tinvty = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 16)
                            If Tinvty.ToUpper = "DISTRIBUTION" Then
                                TSql = "Select * From Sale Where Invno = ?"
                                TableRs.Open(Sk_BillCollCommand(TSql, Tinvno), , 3, -1)
                            ElseIf Tinvty.ToUpper = "TRANSFEROUT" Then
                                TSql = "Select * From Transferout Where Invno = ?"
                                TableRs.Open(Sk_BillCollCommand(TSql, Tinvno), , 3, -1)
                            End If
                            If IsDBNull(TableRs.Fields("Salespersonno").Value) = False Then
                                Taccode = TableRs.Fields("Salespersonno").Value
                            Else
                                Taccode = 0
                            End If
                            If TableRs IsNot Nothing Then TableRs.Close()
                        Else
                            Taccode = Val(Sk_FrmBillCollection.Text13.Text)
                        End If
                        'changed to check the records in database if not exist add blank record
                        Stemp = "Select * From " & TvouFName & " Where Mno = ?"
                        TableRs.Open(Sk_BillCollCommand(Stemp, Mno), , 3, 2)
                        Desin = TableRs.RecordCount
                        If Desin = 0 Then
                            TableRs.AddNew()
                        End If

                        TableRs.Fields("Mno").Value = Mno
                        TableRs.Fields("Mdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                        ' The receipt time is stored only when RkChkUseTmInMReciept returns 1.
                        If RkChkUseTmInMReciept() = 1 Then
                            TableRs.Fields("invTime").Value = Format(Now, "hh:mm tt")
                            ' to keep the invtime value 
                        End If
                        TableRs.Fields("CSNO").Value = Mno
                        TableRs.Fields("SeriesName").Value = ""
                        ' The mode of payment maps to a one-letter code. CASH/CHEQUE counts as H
                        ' here because this voucher carries the cheque part, while the
                        ' BillAdjustment row below uses B. Any other mode leaves Mop as it was.
                        If (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CASH") Then
                            TableRs.Fields("Mop").Value = "C"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CHEQUE" Then
                            TableRs.Fields("Mop").Value = "H"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "DRAFT" Then
                            TableRs.Fields("Mop").Value = "D"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "ECS" Then
                            TableRs.Fields("Mop").Value = "E"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CASH/CHEQUE" Then
                            TableRs.Fields("Mop").Value = "H"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 9).Trim <> "" Then
                            TableRs.Fields("Mopno").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 9).Trim
                        End If
                        If IsDate(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 10)) = True Then
                            TableRs.Fields("Mopdate").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 10)
                        End If
                        If IsDate(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 12)) = True Then
                            TableRs.Fields("Cleardate").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 12)
                        End If

                        ' noofitem records how many detail lines were actually written for this
                        ' voucher.
                        TableRs.Fields("noofitem").Value = Val(CBREC)
                        TableRs.Fields("SalesPersonNo").Value = Val(Taccode)
                        TableRs.Fields("Collectedby").Value = Val(Sk_FrmBillCollection.Text17.Text)
                        TableRs.Fields("FromWhere").Value = 8


                        ' Desin picks Update for a newly added header and UpdateBatch on the
                        ' current row for an existing one.
                        If Desin = 0 Then
                            TableRs.Update()
                        Else
                            TableRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If
                        If Desin = 0 Then
                            TableRs.Update()
                        Else
                            TableRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If
                        If TableRs IsNot Nothing Then TableRs.Close()

                        ' Tno and the three bill lists grow in step, one item each per posted
                        ' voucher. A split row ends with Tno like "cashNo,chequeNo" and
                        ' Billdetails holding the same bill twice.
                        If Tno = "" Then
                            Tno = Mno
                        Else
                            Tno = Tno & "," & Mno
                        End If
                        Tbno = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 15)
                        Tbamt = Val(Taamount)
                        Tsamt1 = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 16)

                        ' The amount applied to the bill is this voucher's credit, so a split row
                        ' applies the cash part and then cheque plus discount.
                        Call Sk_UpdateBills(Tbno, Tbamt, Tsamt1, Mno, Trans, Sk_FrmBillCollection.Text8.Text, 0)
                        If TBillList = "" Then
                            TBillList = Tbno
                        Else
                            TBillList = TBillList & "," & Tbno
                        End If
                        If Flist = "" Then
                            Flist = Tbamt
                        Else
                            Flist = Flist & "," & Tbamt
                        End If
                        If AssignString = "" Then
                            AssignString = Tsamt1
                        Else
                            AssignString = AssignString & "," & Tsamt1
                        End If

                        ' One BillAdjustment row is added per posted grid row, all under the same
                        ' serial. This is why the removal pass at the top loops over several rows.
                        Tstr1 = "Select * From BillAdjustment Where Sno = (" & Val(Sk_FrmBillCollection.Text1.Text) & ")"

                        TableRs.Open(Tstr1, G_Con, 3, 2)
                        'Add
                        TableRs.AddNew()
                        TableRs.Fields("Sno").Value = Val(Sk_FrmBillCollection.Text1.Text)
                        TableRs.Fields("Sdate").Value = Sk_FrmBillCollection.MaskEdBox1.Text
                        ' Type and to dates are stored only when their masked boxes are filled,
                        ' using the same "//" blank test as the validation.
                        If Replace(Sk_FrmBillCollection.MaskEdBox2.Text, " ", "") <> "//" Then
                            TableRs.Fields("Typedate").Value = Sk_FrmBillCollection.MaskEdBox2.Text
                        End If
                        If Replace(Sk_FrmBillCollection.MaskEdBox4.Text, " ", "") <> "//" Then
                            TableRs.Fields("Todate").Value = Sk_FrmBillCollection.MaskEdBox4.Text
                        End If

                        If (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CASH") Then
                            TableRs.Fields("Mop").Value = "C"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CHEQUE" Then
                            TableRs.Fields("Mop").Value = "H"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "DRAFT" Then
                            TableRs.Fields("Mop").Value = "D"
                        End If
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "ECS" Then
                            TableRs.Fields("Mop").Value = "E"
                        End If
                        ' B marks a combined cash-and-cheque row in BillAdjustment.
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CASH/CHEQUE" Then
                            TableRs.Fields("Mop").Value = "B"
                        End If
                        ' The account numbers are stored with the row as used for the debit lines:
                        ' cash Text10, cheque Text5, discount Text6.
                        TableRs.Fields("CashAccount").Value = Val(Sk_FrmBillCollection.Text10.Text)
                        TableRs.Fields("ChequeAccount").Value = Val(Sk_FrmBillCollection.Text5.Text)
                        TableRs.Fields("DisAccount").Value = Val(Sk_FrmBillCollection.Text6.Text)

                        TableRs.Fields("Pcode").Value = Val(Cashno)
                        TableRs.Fields("Total").Value = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 6))

                        TableRs.Fields("Discount").Value = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 7))
                        TableRs.Fields("Gross").Value = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 13))

                        ' Mno here holds the comma list of every voucher number posted for this
                        ' grid row, not a single number.
                        TableRs.Fields("Mno").Value = Tno
                        If Sk_FrmBillCollection.Option1.Checked = True Then
                            TableRs.Fields("Type").Value = 1
                        Else
                            TableRs.Fields("Type").Value = 2
                        End If
                        TableRs.Fields("Salespersonno").Value = Val(Sk_FrmBillCollection.Text13.Text)
                        TableRs.Fields("districtno").Value = Val(Sk_FrmBillCollection.Text14.Text)

                        If Sk_FrmBillCollection.Text15.Text.Trim <> "" Then
                            TableRs.Fields("Billseries").Value = Sk_FrmBillCollection.Text15.Text.Trim
                        Else
                            TableRs.Fields("Billseries").Value = DBNull.Value
                        End If
                        ' Empty lists are stored as null, which the removal pass reads back as "".
                        If (TBillList.ToString.Trim <> "") Then
                            TableRs.Fields("Billdetails").Value = TBillList.ToString.Trim
                        Else
                            TableRs.Fields("Billdetails").Value = DBNull.Value
                        End If
                        If (Flist.ToString.Trim <> "") Then
                            TableRs.Fields("BillAdjustments").Value = Flist.ToString.Trim
                        Else
                            TableRs.Fields("BillAdjustments").Value = DBNull.Value
                        End If
                        If (AssignString.ToString.Trim <> "") Then
                            TableRs.Fields("BillType").Value = AssignString.ToString.Trim
                        Else
                            TableRs.Fields("BillType").Value = DBNull.Value
                        End If

                        If (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 9).Trim <> "") Then
                            TableRs.Fields("Mopno").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 9).Trim
                        End If
                        If IsDate(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 10)) = True Then
                            TableRs.Fields("Mopdate").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 10)
                        End If

                        If (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 0).Trim <> "") Then
                            TableRs.Fields("Billno").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 0).Trim
                        End If

                        If (Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 1).Trim <> "") Then
                            TableRs.Fields("Billdate").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 1).Trim
                        End If

                        TableRs.Fields("Billgross").Value = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 3))
                        TableRs.Fields("Billpaid").Value = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 4))
                        ' The cheque amount is kept only for CASH/CHEQUE rows, where column 11 is
                        ' the part paid by cheque.
                        If Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 8).Trim = "CASH/CHEQUE" Then
                            TableRs.Fields("ChqAmt").Value = Val(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 11))
                        End If
                        ' Collectedby is taken from Text17 only when Text16 has text; otherwise it
                        ' is stored as 0.
                        If (Sk_FrmBillCollection.Text16.Text.Trim <> "") Then
                            TableRs.Fields("Collectedby").Value = Val(Sk_FrmBillCollection.Text17.Text)
                        Else
                            TableRs.Fields("Collectedby").Value = 0
                        End If

                        If IsDate(Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 12)) = True Then
                            TableRs.Fields("Cleardate").Value = Sk_FrmBillCollection.MSHFlexGrid1.TextMatrix(TotnoofItm, 12)
                        End If
                        ' Desin still holds the voucher-header count from the query above, not a
                        ' count of BillAdjustment rows.
                        If Desin = 0 Then
                            TableRs.Update()
                        Else
                            TableRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

                        End If
                        If Desin = 0 Then
                            TableRs.Update()
                        Else
                            TableRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

                        End If

                        If TableRs IsNot Nothing Then TableRs.Close()

                        Call SK_CheckMultiStrSno_No(Mno, Mno, "mno", "", "[money]", G_Con)

                        ' rsTmp is set only when a new number is drawn and is not cleared between
                        ' grid rows, so this cleanup runs for every later row once any number has
                        ' been drawn.
                        If Trim(rsTmp) <> "" Then
                            Sk_BillCollCommand("Delete * From XXX Where Sno = ?", rsTmp).Execute()
                        End If
                    End If


                Next
                ' The "&Accept" caption marks a new entry. The next BillAdjustment serial is
                ' generated into Text1 for the entry date and focus goes to the selected option;
                ' otherwise focus returns to the serial box.
                If Sk_FrmBillCollection.Command3.Text = "&Accept" Then

                    pmsessgballBillCollection.JK_NewMultiSeriesNo_All(Sk_FrmBillCollection.Text1, "", Sk_FrmBillCollection.MaskEdBox1.Text _
                            , Sk_FrmBillCollection.Text7.Text, "BillAdjustment", "Sno", "Sdate", False, 0, Sk_FrmBillCollection.Handle.ToInt32(), 0)


                    If Sk_FrmBillCollection.Option1.Checked = True Then
                        Sk_FrmBillCollection.Option1.Focus()
                    End If
                    If Sk_FrmBillCollection.Option2.Checked = True Then
                        Sk_FrmBillCollection.Option2.Focus()
                    End If
                Else
                    Sk_FrmBillCollection.Text1.Focus()
                End If
            End If
        End If
        Exit Sub
        MsgBox(Err.Description)
        Resume Next
        TotalCSAmt = Nothing : CBREC = Nothing : Ttotal = Nothing : Tdisamt = Nothing : Tno = Nothing : Tinvty = Nothing : Tinvno = Nothing : Taccode = Nothing
        rsTmp = Nothing : Taamount = Nothing : Cashno = Nothing : newarr = Nothing : Dummy = Nothing : Tgross = Nothing : Tamt = Nothing : Mno = Nothing
        Tsamt1 = Nothing : Tbamt = Nothing : Tbno = Nothing : TotnoofItm = Nothing : v = Nothing : AssignString = Nothing : Flist = Nothing : TBillList = Nothing : Narr = Nothing
        Tkey = Nothing : TDELNARR = Nothing : TChnarr = Nothing : TcnArr = Nothing : Desin = Nothing : Trans = Nothing : TableFName = Nothing : DisAccnt = Nothing
        TvouFName = Nothing : TableRs = Nothing : TchqR = Nothing : Tstr1 = Nothing : TTQERY = Nothing : SQLSTR = Nothing : Stemp = Nothing : TSql = Nothing
        Exit Sub
Err_BTNCurrencyAccept:
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds a command on G_Con whose text must contain exactly one ? placeholder, bound to TValue
    ''' as a Unicode string input parameter. Callers either open a recordset on it with the
    ''' connection argument left out, since the command carries it, or call Execute.
    ''' </summary>
    Private Function Sk_BillCollCommand(ByVal TQuery As String, ByVal TValue As String) As ADODB.Command
        Dim TCmd As New ADODB.Command
        TCmd.ActiveConnection = G_Con
        TCmd.CommandText = TQuery
        ' The declared size is at least 1, so an empty value still gets a positive length.
        ' Appending "" turns a Nothing value into an empty string.
        TCmd.Parameters.Append(TCmd.CreateParameter("P1", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(TValue), 1), TValue & ""))
        Return TCmd
    End Function

End Module
