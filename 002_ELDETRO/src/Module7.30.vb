' Reverses the receipt bookkeeping tied to a sale when a sale form is modified, and builds a
' one-line purchase-source summary for a product batch. The first routine takes the party code
' from the party text and finds the adjustvalue row linking the sale to a money receipt. It
' subtracts the linked amounts from sale, moneydetail and party balances, then deletes the receipt
' header and its detail rows. The second routine walks the company data files listed in
' companylist and queries purchase and transfer-in records for a product number and batch. Both
' routines use the shared DAO/ADO objects on pms, and each Seek depends on the index set on its
' table beforehand.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module7
	
    ''' <summary>
    ''' The sale number comes from Text5 and the party from TextParty. The Command2 caption, the
    ''' Combo9 choice and hasCurrency decide which reversal runs.
    ''' </summary>
    Public Sub MoneyReceiptSaleFormDelete(ByRef asFrm As Object, ByRef paidAmt As Double, Optional ByRef hasCurrency As Boolean = False, Optional ByRef asMOp As String = "C", Optional ByRef asMOPNO As String = "", Optional ByRef asMOPDate As String = "", Optional ByRef asMOPBank As String = "", Optional ByRef asMopPay As String = "", Optional ByRef OldPaidAmt As Double = 0)


        ' Errors are ignored, so any failing statement is skipped and execution carries on with
        ' the next line.
        On Error Resume Next
        ' Seek on these tables matches against the index named here. party1 is searched with pcode
        ' values from moneydetail below.
        pms.Mytable3.Index = ("party1")
        pms.Mytable5.Index = ("sale1")

        ' In Accept mode, a credit sale without currency leaves the empty branch and the routine
        ' does nothing.
        If asFrm.Command2.Text = "&Accept" And asFrm.Combo9.Text = "Credit" And hasCurrency = False Then
        Else
            common.rr = CStr(asFrm.TextParty.Text) 'party
            If common.rr = "" Then Exit Sub

            ' The party text ends with its numeric code after the last space. For "ABC TRADERS
            ' 105" the scan stops at position 12, Mid from 13 gives "105", and Val yields 105.
            ' With no space, mm reaches 0 and the whole text goes to Val.
            common.mm = Len(common.rr)
            Do While common.mm >= 1
                If Mid(common.rr, common.mm, 1) = " " Then Exit Do
                common.mm = common.mm - 1
            Loop
            Dim ICode As Integer
            ICode = Val(Mid(common.rr, common.mm + 1, Len(common.rr)))

            ' This branch covers a cash sale being modified, or a credit sale with currency.
            ' Either way, the receipt linked to this sale through a type 15 Distribution
            ' adjustment is undone.
            If (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Cash") Or (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Credit" And hasCurrency = True) Then
                Dim oldSdetailNo As String
                Dim adjRs As Recordset
                Dim sdMno, str1 As String
                Dim smMno, str2 As String
                Dim adjAmt As Double

                str2 = LTrim(RTrim(asFrm.Text5.Text)) 'saleno
                sdMno = LTrim(RTrim(asFrm.Text5.Text)) 'saleno
                ' Single quotes in the sale number are doubled so they stay inside the SQL
                ' literal. tono holds the sale number and fromno holds the receipt number.
                adjRs = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(LTrim(str2), "'", "''") & "' and totype = 'Distribution' and type = 15", RecordsetTypeEnum.dbOpenDynaset)
                If adjRs.RecordCount > 0 Then
                    smMno = CStr(adjRs.Fields("fromno").Value)
                    adjAmt = CDbl(adjRs.Fields("amount").Value)
                    ' The sale loses the previously paid amount, while the receipt detail for this
                    ' party loses only the adjustment amount. The adjustment row is then deleted.
                    str1 = "update sale set paid=paid -" & OldPaidAmt.ToString.Trim & " where invno='" & Replace(str2.Trim, "'", "''") & "'"
                    pms.Db.Execute(str1)
                    str1 = "update moneydetail set paid=paid - " & adjAmt.ToString.Trim & ",padjustment=padjustment-" & adjAmt.ToString.Trim & " where mno='" & Replace(smMno.Trim, "'", "''") & "' and pcode =" & ICode
                    pms.Db.Execute(str1)
                    adjRs.Delete()
                End If

                ' The receipt header is located by its number in the money1 index before its
                ' details are reversed and removed.
                pms.mytable9.Index = ("money1")
                pms.mytable9.Seek("=", smMno)

                If Not pms.mytable9.NoMatch Then
                    pms.mytable9.Edit()

                    Dim moneyDRs As Recordset

                    'From Party End
                    moneyDRs = pms.Db.OpenRecordset("select moneydetail.* from moneydetail where mno ='" & Replace(smMno.Trim, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                    ' For each detail line, the party's running totals are reduced by that line's
                    ' amounts, which undoes the posting. Example: debit 5000 with dramount 1200
                    ' becomes 3800. The detail row is then deleted.
                    If moneyDRs.RecordCount > 0 Then
                        moneyDRs.MoveFirst()
                        Do Until moneyDRs.EOF
                            pms.Mytable3.Seek("=", moneyDRs.Fields("pcode").Value)
                            If Not pms.Mytable3.NoMatch Then
                                pms.Mytable3.Edit()
                                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - moneyDRs.Fields("dramount").Value
                                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - moneyDRs.Fields("cramount").Value
                                ' Writes the edited party row back before moving to the next
                                ' detail line.
                                pms.Mytable3.Update(1, False)
                            End If
                            moneyDRs.Delete()
                            moneyDRs.MoveNext()
                        Loop
                    End If
                    ' The header is deleted only after all of its detail lines have been reversed.
                    pms.mytable9.Delete()

                    'Additional From Main 15 Aug  2016
                    Dim objgbnet As New pmsEssGbNetAll

                    ' These calls receive the receipt number, the "[money]" table name and the
                    ' form's window handle.
                    objgbnet.JK_DeleteAll(smMno, "[money]", asFrm.Handle.ToInt32)
                    objgbnet.JK_RejectAll(smMno, "[money]", asFrm.Handle.ToInt32, 0, Nothing)
                End If

            ElseIf (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Credit" And hasCurrency = False) Then
                Dim oldSdetailNo As String
                Dim adjRs As Recordset
                Dim sdMno, str1 As String
                Dim smMno, str2 As String
                Dim adjAmt As Double

                str2 = LTrim(RTrim(asFrm.Text5.Text)) 'saleno
                sdMno = LTrim(RTrim(asFrm.Text5.Text)) 'saleno
                adjRs = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(str2.Trim, "'", "''") & "' and type=15 and totype = 'Distribution' ", RecordsetTypeEnum.dbOpenDynaset)
                If adjRs.RecordCount > 0 Then
                    smMno = CStr(adjRs.Fields("fromno").Value)
                    adjAmt = CDbl(adjRs.Fields("amount").Value)
                    pms.mytable9.Index = ("money1")
                    pms.mytable9.Seek("=", smMno)

                    If Not pms.mytable9.NoMatch Then
                        ' Only receipts with fromwhere equal to 1 are reversed. Any other value
                        ' returns with nothing changed.
                        If pms.mytable9.Fields("fromwhere").Value <> 1 Then Return

                        If pms.mytable9.Fields("fromwhere").Value = 1 Then
                            ' Unlike the cash branch, here both the sale and the receipt detail
                            ' are reduced by the same adjustment amount.
                            str1 = "update sale set paid=paid - " & adjAmt.ToString.Trim & " where invno ='" & Replace(sdMno.Trim, "'", "''") & "'"
                            pms.Db.Execute(str1)
                            str1 = "update moneydetail set paid=paid - " & adjAmt.ToString.Trim & ",padjustment=padjustment-" & adjAmt.ToString.Trim & " where mno='" & Replace(smMno.ToString.Trim, "'", "''") & "' and pcode =" & ICode
                            pms.Db.Execute(str1)
                            adjRs.Delete()
                            ' The receipt header is looked up again before its details are read
                            ' and deleted.
                            pms.mytable9.Index = ("money1")
                            pms.mytable9.Seek("=", smMno)
                            If Not pms.mytable9.NoMatch Then
                                Dim moneyDRs As Recordset

                                'From Party End
                                moneyDRs = pms.Db.OpenRecordset("select moneydetail.* from moneydetail where mno ='" & Replace(smMno.Trim, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                                If moneyDRs.RecordCount > 0 Then
                                    moneyDRs.MoveFirst()
                                    Do Until moneyDRs.EOF
                                        ' The index is set again for every detail row so that the
                                        ' Seek matches on party code.
                                        pms.Mytable3.Index = ("party1")
                                        pms.Mytable3.Seek("=", moneyDRs.Fields("pcode").Value)
                                        If Not pms.Mytable3.NoMatch Then
                                            pms.Mytable3.Edit()
                                            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - moneyDRs.Fields("dramount").Value
                                            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - moneyDRs.Fields("cramount").Value
                                            pms.Mytable3.Update(1, False)
                                        End If
                                        moneyDRs.Delete()
                                        moneyDRs.MoveNext()
                                    Loop
                                End If
                                pms.mytable9.Delete()

                                'Additional From Main 15 Aug  2016
                                Dim objgbnet As New pmsEssGbNetAll

                                objgbnet.JK_DeleteAll(smMno, "[money]", asFrm.Handle.ToInt32)
                                objgbnet.JK_RejectAll(smMno, "[money]", asFrm.Handle.ToInt32, 0, Nothing)
                            End If

                        End If

                    End If
                Else
                    ' With no linked adjustment row there is nothing to reverse.
                    Exit Sub
                End If

            End If
        End If
    End Sub
	
    ''' <summary>
    ''' Returns "pname||sno/invno||recdate:invdate" built from the first matching row. The result is
    ''' empty when nothing matches or an error occurs.
    ''' </summary>
    Public Function asGetDataFromCompanyList(ByRef asFrm As Form, ByRef Pno1 As Integer, ByRef BatchNo As String) As String
        On Error GoTo Err_Renamed
		
        Dim rsTmp As ADODB.Recordset
        Dim sSql As String
        Dim iAns As Integer
        Dim SS = "", sp As String
        Dim strTemp As String
        Dim sPath As String
        Dim aData() As String
        Dim dbtmp As Database
        Dim rec1 As Recordset
        Dim WStr As String

        Dim i As Integer
        Dim aStr1 As String
        Dim str2 As String
        Dim cri As String
        Dim l1 As Integer

        rsTmp = New ADODB.Recordset
        sSql = "select * from companylist order by companyno desc"
        ' Cursor type 3 is a static cursor, which reports a usable RecordCount.
        rsTmp.Open(sSql, pms.G_Con, 3)
        With rsTmp
            If .RecordCount > 0 Then
                Do Until .EOF
                    ' Builds a pipe-separated list of data file names with ".accdb" appended,
                    ' highest companyno first.
                    If sp = "" Then
                        sp = .Fields("datafile").Value & ".accdb"
                    Else
                        sp = sp & "|" & .Fields("datafile").Value & ".accdb"
                    End If
                    .MoveNext()
                Loop

                aData = Split(sp, "|")
                For i = 0 To UBound(aData) - 1
                    WStr = ""
                    WStr = Module1.WArea & aData(i)

                    ' Each company file under WArea is opened with the password held in pms.D_pwd.
                    dbtmp = DAODBEngine_definst.Workspaces(0).OpenDatabase(WStr, False, False, ";pwd=" & pms.D_pwd)
                    ' Combines purchases and transfer-ins whose detail rows carry this product
                    ' number and batch. The PUR and TIN- prefixes on sno show which source each
                    ' row came from, and rows are ordered newest receipt first.
                    sSql = "select '" & "PUR" & "'+Purchase.sno" & " as sno ,purchase.invno,purchase.invdate, purchase.sdate as recdate,party.pname " & " from purchase inner join party on purchase.pcode = party.pcode " & " where purchase.sno in ( select purchasedetail.sno from purchasedetail " & " where pno1 = " & Pno1 & " and batchno = '" & Replace(BatchNo, "'", "''") & "')" & " union " & " (select '" & "TIN-" & "'+transferin.sno" & " as sno ,transferin.invno,transferin.invdate, transferin.sdate as recdate,party.pname " & " from transferin inner join party on transferin.pcode = party.pcode" & " where transferin.sno in ( select transferindetail.sno from transferindetail " & " where pno1 = " & Pno1 & " and  batchno = '" & Replace(BatchNo, "'", "''") & "')" & ") order by recdate desc"

                    rec1 = dbtmp.OpenRecordset(sSql, RecordsetTypeEnum.dbOpenDynaset)
                    If rec1.RecordCount > 0 Then
                        Do Until rec1.EOF
                            SS = rec1.Fields("pname").Value
                            SS = SS & "||" & LTrim(rec1.Fields("sno").Value) & "/" + rec1.Fields("invno").Value
                            ' Dates are shortened to two-digit years. For example, a receipt on 5
                            ' March 2021 with an invoice on 2 March 2021 gives
                            ' "05/03/21:02/03/21".
                            SS = SS & "||" & Format(rec1.Fields("recdate").Value, "dd/MM/yy") & ":" & Format(rec1.Fields("invdate").Value, "dd/MM/yy")
                            rec1.MoveNext()
                            ' Exit For leaves both loops after the first row. The result therefore
                            ' describes only the latest receipt in the first file that has a
                            ' match.
                            Exit For
                        Loop
                    End If


                Next i

            End If

        End With
' Both normal completion and errors arrive here, and the function returns whatever SS holds at
' that point.
Err_Renamed: 
        asGetDataFromCompanyList = SS
		
    End Function
	
End Module
