' Builds report data and opens print-related dialogs. The income/expense routine runs monthly and
' total queries, copies their rows into the scratch tables temp3, temp1 and temp, and then hands a
' "::"-joined list of SELECT statements to RG_CustomWinPreview. The quotation routine builds a
' similar list without any scratch tables. The print-dialog helper sets PrintDialog's shared
' pending trace fields before it constructs the form, fills the form, shows it modally and resets
' those fields afterwards. The default-print lookup reads a saved format name and returns it only
' if JK_DefaultPrintRecordExists still finds that name in distributionparameter.
Partial Module Module3

    ''' <summary>
    ''' qtype 1 reports all records, and qtype 2 limits them to the district Val(pcode). Any other
    ''' qtype leaves all three query strings empty, so nothing is inserted after the scratch tables
    ''' are cleared.
    ''' </summary>
    Public Sub RG_PrepareIncomeExpenceGraph(ByVal qtype As Object, ByVal pcode As Object, ByVal Hqtr As Object, ByVal P_RptName As Object, ByVal p_Dt1 As Object, ByVal p_Dt2 As Object, ByVal cdt1 As Object, ByVal cdt2 As Object)
        On Error Resume Next
        Dim cn As New ADODB.Connection
        Dim repSql As String
        Dim strOpening As String, strclosing As String, sqlstringopening As String, sqlstringclosing As String
        Dim strSql1 As String, sqlSrting As String, sqlstringtotaldc As String
        cn.Open(ADOStrcnn)
        strSql1 = vbNullString : strOpening = vbNullString : strclosing = vbNullString : sqlstringclosing = vbNullString
        sqlstringopening = vbNullString : sqlSrting = vbNullString : sqlstringtotaldc = vbNullString
        Dim rs As New ADODB.Recordset, rs1 As New ADODB.Recordset : Dim RS2 As New ADODB.Recordset
        If qtype = 1 Then
            ' Income is the debit sum in moneydetail and expense the debit sum in voucherdetail,
            ' grouped and ordered by year and then month so the rows come out in time order.
            sqlSrting = "select sum(dramount) as amt,month(mdate) as mnt ,year(mdate) as yr from moneydetail WHERE acctype='Dr' and mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# group by year(mdate) , month(mdate) order by year(mdate), month(mdate) "
            sqlstringclosing = "select sum(dramount) as amt,month(mdate) as mnt ,year(mdate) as yr from voucherdetail WHERE acctype='Dr' and mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# group by year(mdate) , month(mdate) order by year(mdate), month(mdate) "
            sqlstringtotaldc = "select 'Total Inc.' AS ptype, sum(dramount) as amt from moneydetail WHERE acctype='Dr' and mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# " & "UNION ALL SELECT 'Total Exp.' AS ptype, sum(dramount) as amt from voucherdetail WHERE acctype='Dr' and mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# "
        Else
            If qtype = 2 Then
                ' Both the credit and the debit sums are fetched, so the loop below can fall back
                ' to the debit total when a month has no positive credit.
                sqlSrting = "SELECT Sum(moneydetail.cramount) AS amt, Sum(moneydetail.dramount) AS amt1, Month(mdate) AS mnt, Year(mdate) AS yr " & "FROM moneydetail where mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# AND  moneydetail.pcode in (select pcode from party where accounttype in (1) and party.partydistrict=" & Val(pcode) & ") " & "GROUP BY Year(mdate), Month(mdate) ORDER BY Year(mdate), Month(mdate)"
                ' Each expense sum is scaled by the VoucherHeadAdj percentage. For example, 1000
                ' at headper 25 gives 250. Grouping by headper means a month with several
                ' percentages produces several rows.
                sqlstringclosing = "SELECT sum( voucherdetail.dramount)* VoucherHeadAdj.headper/100 AS AMT,Month(mdate) AS mnt, Year(mdate) AS yr  " & "FROM voucherdetail INNER JOIN VoucherHeadAdj ON voucherdetail.mno = VoucherHeadAdj.mno " & "Where mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# AND VoucherHeadAdj.districtno = " & Val(pcode) & " group by VoucherHeadAdj.headper, Year(mdate), Month(mdate) ORDER BY Year(mdate), Month(mdate)"
                sqlstringtotaldc = "SELECT 'Total Inc.' AS ptype,Sum(moneydetail.cramount) AS amt, Sum(moneydetail.dramount) AS amt1 " & "FROM moneydetail where mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# AND moneydetail.pcode in (select pcode from party where accounttype in (1) and party.partydistrict=" & Val(pcode) & ") " & "UNION ALL SELECT 'Total Exp.' AS ptype, sum( voucherdetail.dramount)* VoucherHeadAdj.headper/100 AS AMT,0 as amt1 " & "FROM voucherdetail INNER JOIN VoucherHeadAdj ON voucherdetail.mno = VoucherHeadAdj.mno " & "Where mdate between #" & p_Dt1 & "# and #" & p_Dt2 & "# AND VoucherHeadAdj.districtno = " & Val(pcode) & " group by VoucherHeadAdj.headper"
            End If
        End If
        rs.Open(sqlSrting, cn, ADODB.CursorTypeEnum.adOpenStatic)
        rs1.Open(sqlstringclosing, cn, ADODB.CursorTypeEnum.adOpenStatic)
        RS2.Open(sqlstringtotaldc, cn, ADODB.CursorTypeEnum.adOpenStatic)
        ' The scratch tables are emptied first so rows from an earlier run do not mix with this
        ' one.
        cn.Execute("DELETE FROM temp3")
        cn.Execute("DELETE FROM temp")
        cn.Execute("DELETE FROM temp1") : Dim sn As Integer : sn = 0 : Dim htype As String = vbNullString : Dim qnumber As Double : qnumber = 0 : Dim dhtype As String
        htype = Nothing
        dhtype = Nothing
        Dim strhtype As String = vbNullString
        hType = "From " & cdt1 & " To " & cdt2
        ' For qtype 2 the caption is prefixed with Hqtr, and single quotes are doubled because the
        ' caption is placed inside a quoted SQL literal.
        dhtype = Replace(Hqtr & " From " & cdt1 & " To " & cdt2, "'", "''")
        While rs.EOF = False
            ' The label is the month name cut to three letters and upper-cased, plus the last two
            ' digits of the year. For example, month 3 of 2024 becomes "MAR 24" under an English
            ' locale. sn numbers the rows in query order.
            strhtype = Nothing : qnumber = 0 : sn = sn + 1 : strhtype = UCase(Microsoft.VisualBasic.Left(MonthName(rs.Fields("mnt").Value), 3)) & " " & Right(rs.Fields("yr").Value, 2)
            If qtype = 2 Then
                qnumber = Val(rs.Fields("amt").Value)
                ' A credit sum of zero or less is replaced by that month's debit sum.
                If Val(qnumber) <= 0 Then qnumber = Val(rs.Fields("amt1").Value)
            Else
                qnumber = rs.Fields("amt").Value
            End If
            If qtype = 1 Then
                ' double3 stores 1 or 2 to record which query type produced the row.
                cn.Execute("insert into temp3(string1,string2,double1,double2,double3) values('" & strhtype & "','" & hType & "'," & qnumber & "," & sn & ",1)")
            Else
                cn.Execute("insert into temp3(string1,string2,double1,double2,double3) values('" & strhtype & "','" & dhtype & "'," & qnumber & ", " & sn & ", 2)")
            End If
            rs.MoveNext()
        End While
        ' sn restarts so the expense months are numbered from 1, independently of the income
        ' months.
        sn = 0
        While rs1.EOF = False
            qnumber = 0 : sn = sn + 1 : strhtype = UCase(Microsoft.VisualBasic.Left(MonthName(rs1.Fields("mnt").Value), 3)) & " " & Right(rs1.Fields("yr").Value, 2) : qnumber = rs1.Fields("amt").Value
            If qtype = 1 Then
                cn.Execute("insert into temp1(dstring,dstring1,ddouble,dinteger,dinteger1) values('" & strhtype & "','" & hType & "'," & qnumber & "," & sn & ",1)")
            Else
                cn.Execute("insert into temp1(dstring,dstring1,ddouble,dinteger,dinteger1) values('" & strhtype & "','" & dhtype & "'," & qnumber & ", " & sn & ", 2)")
            End If
            rs1.MoveNext()
        End While
        ' These rows hold the "Total Inc." and "Total Exp." values. Under qtype 2 the expense half
        ' can return one row per headper.
        While RS2.EOF = False
            qnumber = 0 : qnumber = RS2.Fields("amt").Value
            If qtype = 1 Then
                cn.Execute("insert into temp(dstring,dstring1,ddouble ) values('" & RS2.Fields("ptype").Value & "','" & hType & "'," & qnumber & ")")
            Else
                cn.Execute("insert into temp(dstring,dstring1,ddouble) values('" & RS2.Fields("ptype").Value & "','" & dhtype & "'," & qnumber & ")")
            End If
            RS2.MoveNext()
        End While
        Dim srsql As String = "SELECT * FROM temp3" : Dim dyn As String = "SELECT * FROM company" : Dim yyp As String = "SELECT * FROM temp1" : Dim srsqlc As String = "SELECT * FROM temp"
        ' The qtype 1 report receives the company and temp1 queries, and the qtype 2 report
        ' receives temp3 and temp.
        If qtype = 1 Then
            repSql = dyn & "::" & yyp
        Else
            repSql = srsql & "::" & srsqlc
        End If
        ' cdt1 and cdt2 must convert with CDate, because they are passed as dates.
        RG_CustomWinPreview(repSql, P_RptName, CDate(cdt1), CDate(cdt2), "", 0, True)
        ' SK_FrmCusparty is closed once the preview call returns.
        SK_FrmCusparty.Close()
        Exit Sub
    End Sub

    Sub RG_QuotationVanLoadingOnCrystal(ByVal P_RptName As Object, ByVal P_SALEINVNO As Object)
        On Error Resume Next
        Dim SRSQl As Object
        Dim PartySq, ProductSq
        ' P_SALEINVNO is placed inside an IN list, so it can carry several comma-separated invoice
        ' numbers. The header and detail queries both use it.
        SRSQl = "Select quotation.* From quotation Where quotation.Invno In (" & P_SALEINVNO & ")"
        Dim SRSQlDetail As Object = "Select quotationdetail.* From quotationdetail Where quotationdetail.Invno In (" & P_SALEINVNO & ")"
        ProductSq = "Select * From Product"
        PartySq = "Select * From Party"
        Dim DistrictSq As Object = "Select * From District"
        Dim CompanySq As Object = "Select * From Company"
        ' The party query appears twice, so the preview receives seven queries in exactly this
        ' order.
        Dim ReportPath As Object = SRSQl & "::" & SRSQlDetail & "::" & PartySq & "::" & PartySq & "::" & ProductSq & "::" & DistrictSq & "::" & CompanySq
        RG_CustomWinPreview(ReportPath, P_RptName, cdt1, cdt2, "", 4, True)
        SK_FrmCusparty.Close()
        Exit Sub
    End Sub

    Public Sub dorlelioShowPrintDialog(ByVal Combo1Text As String, ByVal Option14Tag As String, ByVal PrintDialogTag As String, ByVal Text5Text As String, Optional ByVal stateCode As String = "00", Optional ByVal PartyMobileNumber As String = "", Optional ByVal PartyName As String = "", Optional ByVal SaleModifyTraceEnabled As Boolean = False)
        ' Logging happens only when tracing is on, and each message is tagged with the trimmed
        ' invoice number.
        If SaleModifyTraceEnabled Then GlobalErrorHandler.LogMessage("SALE-MODIFY [PD-001] invoice=" & Text5Text.Trim & " | START constructing PrintDialog", "dorlelioShowPrintDialog", "print.vb")
        ' The shared pending fields are set before New PrintDialog so their values are already in
        ' place while the form is being constructed.
        PrintDialog.PendingSaleModifyTraceEnabled = SaleModifyTraceEnabled
        PrintDialog.PendingSaleModifyTraceInvoice = Text5Text.Trim
        Try
            Using PD As New PrintDialog()
                PD.SaleModifyTraceEnabled = SaleModifyTraceEnabled
                PD.SaleModifyTraceInvoice = Text5Text.Trim
                PD.LogSaleModifyPrintDialogStep("002", "END constructor; START assigning dialog values", "dorlelioShowPrintDialog")
                PD.Frame8.Visible = True
                PD.Combo1.Text = Combo1Text
                PD.Option14.Tag = CType(Option14Tag, Object)
                PD.Tag = CType(PrintDialogTag, Object)
                PD.Text5.Text = Text5Text
                PD.txtMobileNo.Text = PartyMobileNumber
                PD.txtPartyName.Text = PartyName
                ' A state code appears only when its numeric value is above zero. The default "00"
                ' leaves the label blank.
                If Val(stateCode) > 0 Then PD.lblPartyStateCode.Text = stateCode Else PD.lblPartyStateCode.Text = ""
                Dim OwnerForm As Form = Form.ActiveForm
                ' The active form becomes the owner only when it is visible and is not the dialog
                ' itself. Otherwise the dialog is centred on the screen.
                If OwnerForm IsNot Nothing AndAlso OwnerForm IsNot PD AndAlso OwnerForm.Visible = True Then
                    PD.StartPosition = FormStartPosition.CenterParent
                    PD.LogSaleModifyPrintDialogStep("003", "Values assigned; START ShowDialog with owner=" & OwnerForm.Name, "dorlelioShowPrintDialog")
                    PD.ShowDialog(OwnerForm)
                Else
                    PD.StartPosition = FormStartPosition.CenterScreen
                    PD.LogSaleModifyPrintDialogStep("003", "Values assigned; START ShowDialog without owner (CenterScreen)", "dorlelioShowPrintDialog")
                    PD.ShowDialog()
                End If
                ' The result is read and logged before Using disposes the dialog.
                PD.LogSaleModifyPrintDialogStep("004", "END ShowDialog; result=" & PD.DialogResult.ToString(), "dorlelioShowPrintDialog")
            End Using
        Catch ex As Exception
            ' Exceptions end the method quietly and are logged only when tracing is on.
            If SaleModifyTraceEnabled Then GlobalErrorHandler.LogMessage("SALE-MODIFY [PD-ERROR] invoice=" & Text5Text.Trim & " | " & ex.ToString(), "dorlelioShowPrintDialog", "print.vb")
        Finally
            ' The shared pending values are reset in every case so they cannot carry over into the
            ' next dialog.
            PrintDialog.PendingSaleModifyTraceEnabled = False
            PrintDialog.PendingSaleModifyTraceInvoice = String.Empty
            If SaleModifyTraceEnabled Then GlobalErrorHandler.LogMessage("SALE-MODIFY [PD-005] invoice=" & Text5Text.Trim & " | dorlelioShowPrintDialog exit", "dorlelioShowPrintDialog", "print.vb")
        End Try
    End Sub

    ' Verify a saved default record name still exists in distributionparameter.
    Private Function JK_DefaultPrintRecordExists(ByVal savedRecordName As String) As Boolean
        ' The first check is an indexed Seek on distributionparameter1. A failure here, or no
        ' match, falls through to the SQL check below.
        Try
            If pms.Mytable900 IsNot Nothing Then
                ' MoveFirst runs only when there are records.
                If pms.Mytable900.RecordCount > 0 Then pms.Mytable900.MoveFirst()
                pms.Mytable900.Index = "distributionparameter1"
                pms.Mytable900.Seek("=", savedRecordName)
                If Not pms.Mytable900.NoMatch Then Return True
            End If
        Catch
        End Try
        Try
            ' The fallback compares trimmed, upper-cased names, so " bill a4 " stored in the table
            ' matches "Bill A4". Quotes are doubled to keep the literal valid.
            Dim escaped As String = savedRecordName.Replace("'", "''")
            Dim dt As DataTable = KbModCommonForAll.pmsFillDataTable("SELECT TOP 1 recordname FROM distributionparameter WHERE UCASE(TRIM(recordname))='" & escaped.ToUpperInvariant() & "'", pms.ADOStrcnn)
            Return dt IsNot Nothing AndAlso dt.Rows.Count > 0
        Catch
            ' Any error during the query is treated as the name not existing.
            Return False
        End Try
    End Function

    ' Read the saved default-print format name for a given printTag (e.g. "SE2", "SRR", "SK3").
    ' Stored under FieldName1='<printTag>_DEFPRINT'; FiledValue2 holds the Windows-format name and
    ' FiledUsedName the DOS name. Returns "" when nothing valid is saved for the requested format.
    Public Function GetSavedDefaultPrintRecord(ByVal printTag As String, ByVal useWindowsFormat As Boolean) As String
        Try
            ' The key is the trimmed, upper-cased tag with "_DEFPRINT" appended, so " se2" becomes
            ' "SE2_DEFPRINT". Only the first matching row is used.
            Dim rows As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='" & printTag.Trim.ToUpper.Replace("'", "''") & "_DEFPRINT'", False, 0, False)
            If rows.Length = 0 Then Return ""
            ' The format flag decides which column is read.
            Dim columnName As String = If(useWindowsFormat, "FiledValue2", "FiledUsedName")
            If IsDBNull(rows(0)(columnName)) Then Return ""
            Dim savedName As String = rows(0)(columnName).ToString().Trim()
            ' A blank name, or one that no longer exists in distributionparameter, is treated as
            ' nothing saved.
            If savedName = "" OrElse Not JK_DefaultPrintRecordExists(savedName) Then Return ""
            Return savedName
        Catch
            ' Any failure in the lookup returns "", the same as when nothing is saved.
            Return ""
        End Try
    End Function
End Module
