' Maintains per-invoice tax detail rows and rolls them up into per-transaction VAT summary tables.
' One routine removes one invoice's tax detail rows for a transaction type from the VAT Access
' database found under the work area. The other reads the tax slots defined for a transaction type
' and state. It sums the matching invoice-wise detail rows over a date range for four party
' groupings and writes one summary row per grouping into a temp table chosen by transaction type,
' spreading the tax slots across numbered column sets. It deletes its own earlier rows for the
' same transaction and grouping before writing, so it can be rerun.
Partial Module as_mdlInvoiceWiseTaxCalculation


    ''' <summary>
    ''' Removes the detail rows of one invoice; the numeric code picks the transname, e.g. P_Type 8
    ''' deletes rows tagged PURCHASE CHALLAN. A code outside 1 to 10 leaves TransType as Nothing,
    ''' which concatenates as an empty string, so the filter becomes transname=''.
    ''' </summary>
    Public Sub asDeleteVatTaxDetails(ByRef P_Type As Integer, ByRef invno As String)
        Dim daoWorkspaces As Object
        Dim strSQL As String
        Dim conAC As Microsoft.Office.Interop.Access.Dao.Database
        Dim Dbname As String
        Dim TransType As String
        Dim DBStr As String
        If P_Type = 1 Then
            TransType = "SALE"
        ElseIf P_Type = 2 Then
            TransType = "TRANSFEROUT"
        ElseIf P_Type = 3 Then
            TransType = "PURCHASE"
        ElseIf P_Type = 4 Then
            TransType = "TRANSFERIN"
        ElseIf P_Type = 5 Then
            TransType = "DEBIT"
        ElseIf P_Type = 6 Then
            TransType = "CREDIT"
        ElseIf P_Type = 7 Then
            TransType = "SAMPLE"
        ElseIf P_Type = 8 Then
            TransType = "PURCHASE CHALLAN"
        ElseIf P_Type = 9 Then
            TransType = "SALE CHALLAN"
        ElseIf P_Type = 10 Then
            TransType = "QUOTATION"
        End If
        ' The path is the work area folder plus the name from asVatDbName with an .mdb extension;
        ' when that file is absent nothing is deleted and no error is raised.
        DBStr = asVatDbName()
        Dbname = WArea & "\" & DBStr & ".mdb"
        If System.IO.File.Exists(Dbname) Then
            conAC = daoWorkspaces(0).OpenDatabase(Dbname)
            ' Single quotes in the invoice number are doubled so the literal stays intact; the
            ' transaction name comes from the fixed list above and is not escaped.
            strSQL = "delete * from invoicewisetaxdetail where invno='" & Replace(invno, "'", "''") & "' and transname='" & TransType & "'"
            conAC.Execute(strSQL)
        End If
STP:
        strSQL = Nothing
        conAC = Nothing
        Dbname = Nothing
        DBStr = Nothing
        daoWorkspaces = Nothing
        TransType = Nothing
    End Sub
    ''' <summary>
    ''' Builds the summary for one transaction type. The -BACK variants use the tax structure of
    ''' CREDIT or DEBIT but keep their own transname in the detail filter and the temp rows, writing
    ''' into the same temp tables as CREDIT and DEBIT.
    ''' </summary>
    Public Sub asMakeVatDataFromInvoiceWiseTaxDetailTable(ByRef TransType As String, ByRef stateCode As Integer, ByRef FromDate As Date, ByRef ToDate As Date, Optional ByRef asInvDateFldForPURTIN As String = "invdate")
        ' A failing statement is skipped and the next one runs, so a missing column or an empty
        ' result leaves later statements working with whatever values were already set.
        On Error Resume Next
        Dim i As Integer
        Dim k As Integer
        Dim tmpTableName As String
        Dim strSQL As String
        Dim rs As New ADODB.Recordset
        Dim cnvat As New ADODB.Connection
        Dim PartyTypeArr() As String
        Dim PartyType As String
        Dim PartyType1 As String
        Dim taxNameConcate As String
        Dim taxNameConcate2 As String
        Dim taxPCodeConcate2 As String
        Dim dt1 As String
        Dim dt2 As String
        Dim InsValues As String
        Dim InsValues1 As String
        Dim InsValues2 As String
        Dim InsValues3 As String
        Dim InsValues4 As String
        Dim InsValues5 As String
        Dim InsValues6 As String
        Dim taxNameValue As String
        Dim taxHeader As String
        Dim taxPCode As String
        Dim taxPCodeValue As String
        Dim taxPerValue As String
        Dim tblFlds As String
        Dim j1 As Integer
        Dim taxnetamtstr As String
        Dim TransType1 As String
        cnvat.ConnectionString = vatConStr
        cnvat.Open()
        If TransType = "CREDIT-BACK" Then
            TransType1 = "CREDIT"
        ElseIf TransType = "DEBIT-BACK" Then
            TransType1 = "DEBIT"
        Else
            TransType1 = TransType
        End If
        ' The tax structure is read through the shared G_Con connection, while the detail data and
        ' temp tables go through the separate VAT connection opened above.
        strSQL = "Select * from taxStructure where applicablefor='" & Replace(TransType1, "'", "''") & "' and statecode=" & stateCode
        rs.Open(strSQL, G_Con, 3, -1)
        ' Arrays start at upper bound 20; if no tax structure row is found they keep that size, so
        ' the slot loop below runs 20 times with zero rates and empty names.
        Dim taxRecCnt As Integer = 20
        Dim VatPer(taxRecCnt) As Double
        Dim VatCapt(taxRecCnt) As String
        Dim PCode(taxRecCnt) As Integer
        Dim TaxCnt As Integer = 0
        Dim Temp As String
        If rs.RecordCount > 0 Then
            ' The first pass counts non-blank captions among Tax1Caption to Tax19Caption. The
            ' second pass reads Tax1 to TaxN, where N is that count, so filled captions are
            ' expected to be contiguous from Tax1; with Tax1 and Tax3 filled, N is 2 and slot 1 is
            ' read from the blank Tax2.
            For i = 1 To taxRecCnt - 1
                Temp = ""
                If Not IsDBNull(rs.Fields("Tax" & i.ToString & "Caption").Value) And rs.Fields("Tax" & i.ToString & "Caption").Value.ToString.Trim <> "" Then Temp = rs.Fields("Tax" & i.ToString & "Caption").Value
                If Temp <> "" Then
                    TaxCnt = TaxCnt + 1
                End If
            Next
            taxRecCnt = TaxCnt
            ' ReDim to the count gives upper bound N, so index N stays empty and the slot loop
            ' stops at UBound-1. With 3 captions the arrays run 0 to 3 and slots 0 to 2 are used.
            ReDim VatPer(taxRecCnt)
            ReDim VatCapt(taxRecCnt)
            ReDim PCode(taxRecCnt)
            For i = 1 To taxRecCnt
                Temp = ""
                If Not IsDBNull(rs.Fields("Tax" & i.ToString & "Caption").Value) And rs.Fields("Tax" & i.ToString & "Caption").Value.ToString.Trim <> "" Then Temp = rs.Fields("Tax" & i.ToString & "Caption").Value
                If Temp <> "" Then

                    ' Slot i-1 takes the caption as its rate value, the Name column as its tax
                    ' name list and the PCode column, with 0 when PCode is null.
                    VatPer(i - 1) = IIf(IsDBNull(rs.Fields("Tax" & i.ToString & "Caption").Value) = True, "", rs.Fields("Tax" & i.ToString & "Caption").Value)
                    VatCapt(i - 1) = IIf(IsDBNull(rs.Fields("Tax" & i.ToString & "Name").Value) = True, "", rs.Fields("Tax" & i.ToString & "Name").Value)
                    PCode(i - 1) = IIf(IsDBNull(rs.Fields("Tax" & i.ToString & "PCode").Value) = True, 0, rs.Fields("Tax" & i.ToString & "PCode").Value)
                End If
            Next
        End If
        If rs IsNot Nothing Then rs.Close()
        ' Purchase and transfer-in filter on the opposite date column to the one passed: passing
        ' SDATE filters on INVDATE, and the default invdate filters on SDATE. Every other type
        ' uses INVDATE.
        Dim InvDateFld As String = "INVDATE"
        If TransType = "SALE" Then
            tmpTableName = "temp01Sale"
        ElseIf TransType = "TRANSFEROUT" Then
            tmpTableName = "temp02tout"
        ElseIf TransType = "PURCHASE" Then
            tmpTableName = "temp03purchase"
            If asInvDateFldForPURTIN = "SDATE" Then InvDateFld = "INVDATE" Else InvDateFld = "SDATE"
        ElseIf TransType = "TRANSFERIN" Then
            tmpTableName = "temp04tin"
            If asInvDateFldForPURTIN = "SDATE" Then InvDateFld = "INVDATE" Else InvDateFld = "SDATE"
        ElseIf TransType = "DEBIT" Then
            tmpTableName = "temp05debit"
        ElseIf TransType = "CREDIT" Then
            tmpTableName = "temp06credit"
        ElseIf TransType = "DEBIT-BACK" Then
            tmpTableName = "temp05debit"
        ElseIf TransType = "CREDIT-BACK" Then
            tmpTableName = "temp06credit"
        End If
        ' ALL applies no party filter; REG needs a non-blank bstno, CSTREG a non-blank cstno, and
        ' UNREG both blank, so a party with both numbers counts under REG and CSTREG as well as
        ' ALL.
        PartyType1 = "ALL,REG,CSTREG,UNREG"
        PartyTypeArr = Split(PartyType1, ",")
        For k = 0 To UBound(PartyTypeArr)
            PartyType = ""
            If PartyTypeArr(k).ToUpper = "REG" Then
                PartyType = " and ltrim(rtrim(bstno))<>'' "
            ElseIf PartyTypeArr(k).ToUpper = "CSTREG" Then
                PartyType = " and ltrim(rtrim(cstno))<>'' "
            ElseIf PartyTypeArr(k).ToUpper = "UNREG" Then
                PartyType = " and ltrim(rtrim(bstno))='' and  ltrim(rtrim(cstno))='' "
            End If
            ' Clearing this transaction's rows for the grouping keeps reruns from stacking on old
            ' totals, since the first slot inserts a fresh row and later slots add onto it.
            strSQL = "delete * from " & tmpTableName & " where transname='" & Replace(TransType, "'", "''") & "' and PartyType='" & PartyTypeArr(k) & "'"
            cnvat.Execute(strSQL)
            For i = 0 To UBound(VatPer) - 1
                taxNameConcate = ""
                dt1 = "" : dt2 = "" : taxNameConcate2 = "" : taxPCodeConcate2 = "" : InsValues = "" : InsValues1 = "" : InsValues2 = "" : InsValues3 = "" : InsValues4 = "" : InsValues5 = "" : InsValues6 = ""
                ' Format with 00_ yields a two-digit prefix followed by an underscore, so slot
                ' index 0 maps to columns such as T01_TaxName and T01_TaxAmount.
                taxNameConcate = "T" & Format(i + 1, "00_") & "TaxName"
                dt1 = "T" & Format(i + 1, "00_") & "TaxPer"
                dt2 = "T" & Format(i + 1, "00_") & "TaxPCode"
                taxNameConcate2 = "T" & Format(i + 1, "00_") & "TaxAccountOrder"
                taxPCodeConcate2 = "T" & Format(i + 1, "00_") & "OnAmount"

                InsValues = "T" & Format(i + 1, "00_") & "TaxAmount"
                InsValues1 = "T" & Format(i + 1, "00_") & "NetAmount"
                InsValues2 = "T" & Format(i + 1, "00_") & "SaleAmount"
                InsValues3 = "T" & Format(i + 1, "00_") & "FreeAmount"
                InsValues4 = "T" & Format(i + 1, "00_") & "MrpValue"
                InsValues5 = "T" & Format(i + 1, "00_") & "MrpFreeValue"
                InsValues6 = "T" & Format(i + 1, "00_") & "MrpQtyFreeValue"

                taxPerValue = "'" & VatPer(i) & "'"
                taxHeader = ""
                taxPCode = ""
                ' A tax name list separated by |PMS| becomes a quoted IN list, e.g. A|PMS|B turns
                ' into 'A','B', while the label value below joins the same names as 'A+B'.
                taxHeader = "'" & Replace(Replace(VatCapt(i), "'", "''"), "|PMS|", "','") & "'"
                taxPCode = "'" & Replace(PCode(i), "|PMS|", "','") & "'"

                taxNameValue = "'" & Replace(Replace(IIf(IsDBNull(VatCapt(i)), "", VatCapt(i)), "'", "''"), "|PMS|", "+") & "'"
                taxPCodeValue = "'" & Replace(IIf(IsDBNull(PCode(i)), "", PCode(i)), "|PMS|", "+") & "'"

                ' Grouping by transname while filtering on a single transname gives at most one
                ' summed row. Dates are Access literals in month/day/year order, inclusive at both
                ' ends.
                strSQL = "select transname," & taxPerValue & " as TaxHeader, " & taxNameValue & " as taxname," & taxPCodeValue & " as taxpcode, sum(onAmount) as onAmount1, " _
& " sum(taxAmount) as taxAmount1, sum(NetAmount) as NetAmount1, sum(SaleAmount) as SaleAmount1, " _
& " sum(FreeSaleAmount) as FreeSaleAmount1, sum(MrpValue) as MrpValue1, " _
& " sum(MrpFreeValue) as MrpFreeValue1, " _
& " sum(MrpQtyFreeValue) as MrpQtyFreeValue1, sum(TotalNetAmount) as TotalNetAmount1, " _
& " sum(TotalSaleAmount) as TotalSaleAmount1, sum(TotalFreeSaleAmount) as TotalFreeSaleAmount1, " _
& " sum(TotalMrpValue) as TotalMrpValue1, sum(TotalMrpFreeValue) as TotalMrpFreeValue1, " _
& " sum(TotalMrpQtyFreeValue) as TotalMrpQtyFreeValue1 " _
& " from invoiceWiseTaxDetail " _
& " where transname='" & Replace(TransType, "'", "''") & "' " _
& " and taxname in (" & taxHeader & ") " _
& " and " & InvDateFld & " between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(ToDate, "MM/dd/yyyy") & "#" & PartyType & " group by transname"
                If rs.State = 1 Then If rs IsNot Nothing Then rs.Close()
                rs.Open(strSQL, cnvat, 3, -1)
                ' The first slot inserts the grouping's row with the overall totals and the
                ' slot-one columns; T01_TaxName receives the rate value taken from the caption.
                If i = 0 Then
                    tblFlds = ""
                    tblFlds = "transname,partytype,TotalNetAmount,TotalSaleAmount,TotalFreeAmount,TotalMrpValue,TotalMrpFreeValue,TotalMrpQtyFreeValue, " & taxNameConcate & "," & taxPCodeConcate2 & "," & InsValues & "," & InsValues1 & "," & InsValues2 & "," & InsValues3 & "," & InsValues4 & "," & InsValues5 & "," & InsValues6
                    strSQL = "Insert into " & tmpTableName & "(" & tblFlds & ") values ('" & Replace(TransType, "'", "''") & "','" & PartyTypeArr(k) & "'," & Val(rs.Fields("TotalNetAmount1").Value) & "," & Val(rs.Fields("SaleAmount1").Value) & "," & Val(rs.Fields("FreeSaleAmount1").Value) & "," & Val(rs.Fields("MrpValue1").Value) & "," & Val(rs.Fields("MrpFreeValue1").Value) & "," & Val(rs.Fields("MrpQtyFreeValue1").Value) & "," & taxPerValue & "," & Val(rs.Fields("onamount1").Value) & "," & Val(rs.Fields("taxamount1").Value) & "," & Val(rs.Fields("netamount1").Value) & "," & Val(rs.Fields("saleamount1").Value) & "," & Val(rs.Fields("freesaleamount1").Value) & "," & Val(rs.Fields("MrpValue1").Value) & "," & Val(rs.Fields("MrpFreeValue1").Value) & "," & Val(rs.Fields("MrpQtyFreeValue1").Value) & ")"
                    cnvat.Execute(strSQL)
                Else
                    tblFlds = ""
                    ' Later slots update the same row. Their own T-columns are null after the
                    ' insert, so iif turns null into 0 before adding, e.g. T02_OnAmount becomes 0
                    ' plus slot two's onamount1, while the overall totals keep accumulating across
                    ' slots.
                    tblFlds = taxNameConcate & "=" & taxPerValue & ",TotalNetAmount=TotalNetAmount+" & Val(rs.Fields("TotalNetAmount1").Value) & ", TotalSaleAmount=TotalSaleAmount+" & Val(rs.Fields("TotalSaleAmount1").Value) & ", TotalFreeAmount=TotalFreeAmount+ " & Val(rs.Fields("FreeSaleAmount1").Value) & ", TotalMrpValue=TotalMrpValue+" & Val(rs.Fields("MrpValue1").Value) & ", TotalMrpFreeValue=TotalMrpFreeValue+" & Val(rs.Fields("MrpFreeValue1").Value) & ", TotalMrpQtyFreeValue=TotalMrpQtyFreeValue+" & Val(rs.Fields("MrpQtyFreeValue1").Value) & "," & taxPCodeConcate2 & "=iif(" & taxPCodeConcate2 & " is null,0," & taxPCodeConcate2 & ") + " & Val(rs.Fields("onamount1").Value) & "," & InsValues & "=iif(" & InsValues & " is null,0," & InsValues & ") +  " & Val(rs.Fields("taxamount1").Value) & "," & InsValues1 & "=iif(" & InsValues1 & " is null,0," & InsValues1 & ") +  " & Val(rs.Fields("netamount1").Value) & "," & InsValues2 & "=iif(" & InsValues2 & " is null,0," & InsValues2 & ") + " & Val(rs.Fields("saleamount1").Value) & "," & InsValues3 & "=iif(" & InsValues3 & " is null,0," & InsValues3 & ") + " & Val(rs.Fields("freesaleamount1").Value) & "," & InsValues4 & "=iif(" & InsValues4 & " is null,0," & InsValues4 & ") + " & Val(rs.Fields("mrpvalue1").Value) & "," & InsValues5 & "=iif(" & InsValues5 & " is null,0," & InsValues5 & ") + " & Val(rs.Fields("mrpfreevalue1").Value) & "," & InsValues6 & "=iif(" & InsValues6 & " is null,0," & InsValues6 & ") + " & Val(rs.Fields("mrpqtyfreevalue1").Value) & " where transname='" & Replace(TransType, "'", "''") & "' and partyType='" & PartyTypeArr(k) & "'"
                    strSQL = ""
                    strSQL = "Update " & tmpTableName & " set " & tblFlds
                    cnvat.Execute(strSQL)
                    taxnetamtstr = ""
                    ' Builds the sum of NetAmount and TaxAmount over all 20 column sets, e.g.
                    ' T01_NetAmount+T01_TaxAmount+T02_NetAmount+..., whatever number of slots the
                    ' tax structure defines.
                    For j1 = 1 To 20
                        If taxnetamtstr = "" Then
                            taxnetamtstr = "T" & Format(j1, "00") & "_NetAmount+T" & Format(j1, "00") & "_TaxAmount"
                        Else
                            taxnetamtstr = taxnetamtstr & "+T" & Format(j1, "00") & "_NetAmount+T" & Format(j1, "00") & "_TaxAmount"
                        End If
                    Next
                    strSQL = "Update " & tmpTableName & " set TotalNetAmount=" & taxnetamtstr
                End If
            Next
        Next
STP:
        tmpTableName = Nothing
        InvDateFld = Nothing
        taxRecCnt = 0
        VatPer = Nothing
        VatCapt = Nothing
        PCode = Nothing
        TaxCnt = 0
        Temp = Nothing
        TransType1 = Nothing
        i = 0
        strSQL = Nothing
        rs = Nothing
        cnvat = Nothing
        TransType1 = Nothing
        taxRecCnt = 0
        PartyType1 = Nothing
        PartyTypeArr = Nothing
        k = 0
        PartyType = Nothing
        taxNameConcate = Nothing
        dt1 = Nothing
        dt2 = Nothing
        taxNameConcate2 = Nothing
        taxPCodeConcate2 = Nothing
        InsValues = Nothing
        InsValues1 = Nothing
        InsValues2 = Nothing
        InsValues3 = Nothing
        InsValues4 = Nothing
        InsValues5 = Nothing
        InsValues6 = Nothing
        taxNameValue = Nothing
        taxHeader = Nothing
        taxPCode = Nothing
        taxPCodeValue = Nothing
        taxPerValue = Nothing
        tblFlds = Nothing
        j1 = 0
        taxnetamtstr = Nothing
    End Sub

End Module
