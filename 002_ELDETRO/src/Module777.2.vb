' Fills pricing fields on a late-bound entry form, passed in as Form33, using queries over the
' shared ADODB connection G_Con. Each routine reads product details from the form's text boxes,
' returns early when a required box is blank, queries tables and writes results back into other
' boxes. DiscountMasterDistributionQ walks a fixed priority of discount rules and also leaves the
' chosen less-by value in the shared pms.less. FreeCalDistributionQ opens the scheme rows valid on
' the form's date, and MrpToOtherRateDistributionQ rescales a stored sale rate to a newly entered
' MRP. All three run under On Error Resume Next, so a failing statement is skipped and execution
' continues.
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports zxing
Imports System.Drawing.Printing

Partial Module Module777

    ''' <summary>
    ''' Finds the most specific discount row for the current party and product, stores its lessby in
    ''' pms.less, and puts its cash or credit rate into Text32 unless the parameter table enables
    ''' three-discount mode.
    ''' </summary>
    Function DiscountMasterDistributionQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim sss As String
        sss = String.Empty
        Dim cash, credit, credit2, credit3 As Double
        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim partycode As Integer
        Dim compcode As Integer
        Dim prcode As Integer
        Dim groupname As New VB6.FixedLengthString(20)
        ' Reset first so pms.less stays 0 when an early exit happens or no discount row matches.
        pms.less = 0
        Dim crdrep As Integer
        Dim RECCOUNT As Integer = 0

        ' crdrep is 2 when Text38 reads exactly "Cash" and 1 for any other text; it later picks
        ' which discount column goes into Text32.
        If Form33.Text38.Text = "Cash" Then
            crdrep = 2
        Else
            crdrep = 1
        End If
        sss = Form33.Text27.Text.Trim
        If sss = "" Then
            Exit Function
        End If
        ' Val returns 0 for non-numeric text, and 0 is the value the discount table uses for an
        ' unset party.
        partycode = Val(Form33.Text28.Text)
        sss = Form33.Text34.Text.Trim
        If sss = "" Then Exit Function
        prcode = Val(Form33.Text36.Text)
        Dim SQL1 As String = String.Empty
        SQL1 = "select * from product where pno1=" & prcode & " "
        rs.Open(SQL1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        RECCOUNT = rs.RecordCount
        If RECCOUNT > 0 Then
            ' compcode and groupname are taken from Mytable8 once the product query returns rows;
            ' groupname is a 20-character fixed-length string, so values are padded or cut to that
            ' width and trimmed before use in SQL.
            compcode = Mytable8.Fields("company").Value
            groupname.Value = Mytable8.Fields("groupname").Value
        Else
            Exit Function
        End If

        Dim sql2 As String = String.Empty
        ' Lookup order, stopping at the first level with rows: party and product, party and group,
        ' party and company, product alone, group alone, company alone, party alone, then the
        ' all-blank default row. A zero code or blank groupname marks a column as unused in a row.
        sql2 = "select discount.* from  discount where partycode = " & partycode.ToString.Trim & " and prodcode=" & prcode.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        rs3.Open(sql2, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        Dim sql As String = String.Empty
        ' Only the first row of a matching level is read; the later levels are queried only when
        ' this one is empty.
        If rs3.RecordCount > 0 Then 'PARTY AND PRODUCT
            pms.less = rs3.Fields("lessby").Value
            cash = rs3.Fields("cash").Value
            credit = rs3.Fields("credit").Value
            credit2 = rs3.Fields("credit2").Value
            credit3 = rs3.Fields("credit3").Value
        Else
            rs3 = New ADODB.Recordset
            sql = String.Empty
            ' Example: party 15 in group SOAP with no party-and-product row but a row with
            ' partycode 15, groupname SOAP and zero codes takes its values here, and the company
            ' and default levels are never queried.
            sql = "select discount.* from  discount where partycode = " & partycode.ToString.Trim & " and groupname='" & groupname.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0"
            rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If rs3.RecordCount > 0 Then 'PARTY AND GROUP
                pms.less = rs3.Fields("lessby").Value
                cash = rs3.Fields("cash").Value
                credit = rs3.Fields("credit").Value
                credit2 = rs3.Fields("credit2").Value
                credit3 = rs3.Fields("credit3").Value
            Else
                rs3 = New ADODB.Recordset
                sql = String.Empty
                sql = "select discount.* from  discount where partycode = " & partycode.ToString.Trim & " and companycode=" & compcode.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                If rs3.RecordCount > 0 Then 'PARTY AND COMPANY
                    pms.less = rs3.Fields("lessby").Value
                    cash = rs3.Fields("cash").Value
                    credit = rs3.Fields("credit").Value
                    credit2 = rs3.Fields("credit2").Value
                    credit3 = rs3.Fields("credit3").Value
                Else
                    rs3 = New ADODB.Recordset
                    sql = String.Empty
                    sql = "select discount.* from  discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & prcode.ToString.Trim
                    rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If rs3.RecordCount > 0 Then 'PRODUCT
                        pms.less = rs3.Fields("lessby").Value
                        cash = rs3.Fields("cash").Value
                        credit = rs3.Fields("credit").Value
                        credit2 = rs3.Fields("credit2").Value
                        credit3 = rs3.Fields("credit3").Value
                    Else
                        rs3 = New ADODB.Recordset
                        sql = String.Empty
                        sql = "select discount.* from  discount where partycode = 0 and groupname ='" & groupname.Value.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0"
                        rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        If rs3.RecordCount > 0 Then 'GROUP
                            pms.less = rs3.Fields("lessby").Value
                            cash = rs3.Fields("cash").Value
                            credit = rs3.Fields("credit").Value
                            credit2 = rs3.Fields("credit2").Value
                            credit3 = rs3.Fields("credit3").Value
                        Else
                            rs3 = New ADODB.Recordset
                            sql = String.Empty
                            sql = "select discount.* from  discount where partycode = 0 and companycode =" & compcode.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                            rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            If rs3.RecordCount > 0 Then 'COMPANY
                                pms.less = rs3.Fields("lessby").Value
                                cash = rs3.Fields("cash").Value
                                credit = rs3.Fields("credit").Value
                                credit2 = rs3.Fields("credit2").Value
                                credit3 = rs3.Fields("credit3").Value
                            Else
                                rs3 = New ADODB.Recordset
                                sql = String.Empty
                                sql = "select discount.* from  discount where partycode =" & partycode.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                If rs3.RecordCount > 0 Then 'PARTY
                                    pms.less = rs3.Fields("lessby").Value
                                    cash = rs3.Fields("cash").Value
                                    credit = rs3.Fields("credit").Value
                                    credit2 = rs3.Fields("credit2").Value
                                    credit3 = rs3.Fields("credit3").Value
                                Else
                                    rs3 = New ADODB.Recordset
                                    sql = String.Empty
                                    ' Default row with every key blank; if it is missing too,
                                    ' cash, credit and pms.less all remain 0.
                                    sql = "select discount.* from  discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                    rs3.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                    If rs3.RecordCount > 0 Then
                                        pms.less = rs3.Fields("lessby").Value
                                        cash = rs3.Fields("cash").Value
                                        credit = rs3.Fields("credit").Value
                                        credit2 = rs3.Fields("credit2").Value
                                        credit3 = rs3.Fields("credit3").Value
                                    Else

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Dim sq As String = String.Empty
        sq = "select * from parameter"
        rs2.Open(sq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        ' In three-discount mode Text32 is left as it is; otherwise it receives credit for crdrep
        ' 1 or cash for crdrep 2, which is 0 when no level matched.
        If rs2.Fields("threediscount").Value = True Then
        Else
            If crdrep = 1 Then
                Form33.Text32.Text = credit
            End If
            If crdrep = 2 Then
                Form33.Text32.Text = cash
            End If
        End If
        rs2.Close()

        credit = Nothing
        sss = Nothing
        rs = Nothing
        rs2 = Nothing
        rs3 = Nothing
        cash = Nothing
        credit2 = Nothing
        credit3 = Nothing
        prcode = Nothing
        compcode = Nothing
        groupname = Nothing
        crdrep = Nothing
        RECCOUNT = Nothing
        SQL1 = Nothing
        sql2 = Nothing
        sql = Nothing
        sq = Nothing
    End Function

    ''' <summary>
    ''' Stops when the product or date box is blank; when Text41 already holds a positive value it
    ''' only recolours that box, otherwise it opens the scheme rows for the product that are valid
    ''' on the form's date.
    ''' </summary>
    Function FreeCalDistributionQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim oldcolor As Object
        Dim y18723 As String
        y18723 = String.Empty
        Dim y1873 As New ADODB.Recordset

        y18723 = Form33.Text34.Text.Trim
        If y18723 = "" Then
            Exit Function
        End If
        Dim pu As Integer
        pu = Val(Form33.Text36.Text)

        If DateFormatDll.Module1.IsMaskDateBlank(Form33.Text6) = True Then
            Exit Function
        End If

        If Val(Form33.Text41.Text) > 0 Then
            oldcolor = Form33.Text41.BackColor
            ' The magenta colour is replaced by the saved colour on the next statement, so the
            ' change is not left on the box.
            Form33.Text41.BackColor = Color.Magenta
            Form33.Text41.BackColor = oldcolor
        Else
            Dim todayr As Date
            ' The Date is turned back into text by Mid using the current culture's short date
            ' format, so the slicing below assumes a day/month/year layout.
            todayr = Form33.Text6.Text

            Dim y18721 As String
            y18721 = String.Empty
            ' Characters 4-5, 1-2 and 7-10 give month, day and year, so text shaped dd/mm/yyyy
            ' becomes the literal #mm-dd-yyyy#; the four OR branches cover a full range, an upper
            ' bound only, a lower bound only, and no bounds, and rows are ordered by orderby
            ' descending.
            y18721 = "select scheme.* from  scheme where ((#" & Mid(todayr, 4, 2) & "-" & Mid(todayr, 1, 2) & "-" & Mid(todayr, 7, 4) & "# between from and to) or (#" & Mid(todayr, 4, 2) & "-" & Mid(todayr, 1, 2) & "-" & Mid(todayr, 7, 4) & "# <= to and from=null) or (#" & Mid(todayr, 4, 2) & "-" & Mid(todayr, 1, 2) & "-" & Mid(todayr, 7, 4) & "# >= from and to=null) or (from=null and to=null)) and pnoon=" & pu.ToString.Trim & " order by orderby desc "
            y1873.Open(y18721, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            oldcolor = Nothing

            y18723 = Nothing
            y1873 = Nothing

            pu = Nothing

            todayr = Nothing

            y18721 = Nothing
        End If
    End Function

    ''' <summary>
    ''' Sets Text8 to a sale rate scaled from stock history to the MRP typed in Text43, after
    ''' checking a product is chosen and the MRP is positive.
    ''' </summary>
    Sub MrpToOtherRateDistributionQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim z2 As Integer
        Dim y1 As String = String.Empty
        Dim rs As Recordset = New ADODB.Recordset
        Dim cmpsalerate As Double = 0
        Dim cmpprate As Double = 0
        Dim cmpmrp As Double = 0
        y1 = Form33.Text34.Text.Trim
        If y1 = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        z2 = Val(Form33.Text36.Text)
        cmpmrp = Val(Form33.Text43.Text)
        If cmpmrp <= 0 Then
            MsgBox("Please First Enter The MRP")
            Form33.Text43.Focus()
            Exit Sub
        End If
        Dim strnew As String = String.Empty
        ' Ordering by pno2 descending makes the loop see the highest pno2 stock rows first.
        strnew = "select stock.*  from  stock where pno1 = " & z2.ToString.Trim & " order by pno2 desc"
        rs.Open(strnew, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then rs.MoveFirst()
        Do While Not rs.EOF
            If rs.Fields("mrp").Value > 0 Then
                ' Only the first row with both mrp and salerate positive is used, because
                ' cmpsalerate stops being 0 after it. Example: stock mrp 50, salerate 40 and
                ' entered MRP 60 give 40 * 60 / 50 = 48.
                If rs.Fields("salerate").Value > 0 And cmpsalerate = 0 Then
                    cmpsalerate = (rs.Fields("salerate").Value * cmpmrp) / rs.Fields("mrp").Value
                End If
            End If
            rs.MoveNext()
        Loop
        ' When no usable stock row exists, 0 is written; DecimalUpto24 then reformats the box's
        ' text.
        Form33.Text8.Text = cmpsalerate
        Form33.Text8.Text = DecimalUpto24(Form33.Text8)
        z2 = Nothing
        y1 = Nothing
        cmpsalerate = Nothing
        cmpprate = Nothing
        cmpmrp = Nothing
        rs = Nothing
        strnew = Nothing
    End Sub

End Module
