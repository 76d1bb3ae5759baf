' Serves a sales-return form passed in as a late-bound Object. The routines count grid rows that
' hold a nonzero value, fill batch, MRP and sale rate from the newest unexpired stock entry, read
' a quotation-series setting, and pick a discount by trying discount-master rows from most to
' least specific. Each reads form controls and the shared connection pms.G_Con, and writes results
' to form text boxes or to the shared pms.less plus a return value. Option Strict Off lets the
' Object parameter reach controls such as Text36 by late binding and lets strings and numbers
' convert implicitly.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module777

    ''' <summary>
    ''' Counts how many grid rows have a nonzero value in column 14 and shows that count in Text20.
    ''' </summary>
    Public Sub Rk_countItem(ByVal Form33 As Object)
        ' Any failing step, such as a missing control on the passed form, is skipped and the next
        ' line runs instead of raising.
        On Error Resume Next

        Dim ia As Integer
        Dim R As Integer

        With Form33
            For ia = 1 To .ListGrid3.Rows

                ' Val turns blank or non-numeric text into 0, so such cells are not counted; "0",
                ' "" and "abc" all skip, while "2.5" or "-1" count.
                If Val(.ListGrid3.TextMatrix(ia, 14)) = 0 Then
                Else
                    R = R + 1
                End If
            Next ia
            .Text20.Text = Val(R.ToString)
        End With

    End Sub
    ''' <summary>
    ''' Fills batch number (Text13), MRP (Text43) and sale rate (Text8) for the product number in
    ''' Text36, using the most recently entered stock row that has not expired by the bill month.
    ''' </summary>
    Public Sub Rkproductbatchdetail(ByVal Form33 As Object)
        On Error Resume Next
        Dim RsTemp As New ADODB.Recordset
        Dim Nr As Integer
        Dim pNO As Integer
        Dim mTemp As String = String.Empty
        Dim BillDate As Date
        With Form33
            ' The three outputs are cleared first, so a product with no matching stock leaves them
            ' empty rather than showing the previous product's values.
            .Text13.Text = ""
            .Text43.Text = ""
            .Text8.Text = ""
            Nr = 0
            mTemp = ""
            pNO = Val(.Text36.Text)
            ' Takes the last four characters of Text6 as the year and characters 4 to 5 as the
            ' month, so a dd/MM/yyyy text becomes "yyyy-MM", which converts implicitly to the
            ' first day of that month.
            BillDate = Right(.Text6.Text, 4) & "-" & Mid(.Text6.Text, 4, 2)
            ' Stock is kept when its expiry is after the bill month or has no expiry, and rows are
            ' sorted newest entdate first so the first row is the latest receipt; the #...# date
            ' literal is built from the month and year only.
            mTemp = "select batchno,mrp,salerate,expdate,entdate" & " from stock where pno1=" & CStr(pNO) & " and (stock.expdate>#" & Format(BillDate, "MM/yyyy") & "#" & " or stock.expdate is null)" & " order by entdate desc"
            ' A static cursor is used so RecordCount reports the real row count, which the next
            ' check relies on.
            RsTemp.Open(mTemp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Nr = RsTemp.RecordCount
            If Nr > 0 Then
                If IsDBNull(RsTemp.Fields("batchno").Value) Then
                    .Text13.Text = ""
                Else
                    .Text13.Text = RsTemp.Fields("batchno").Value
                End If
                ' Formats to two decimals, so 12.5 shows as "12.50"; an empty MRP leaves Text43
                ' blank.
                If RsTemp.Fields("mrp").Value.ToString <> "" Then .Text43.Text = Format(RsTemp.Fields("mrp").Value, "########0.00")
                If RsTemp.Fields("salerate").Value <> "" Then .Text8.Text = Format(RsTemp.Fields("salerate").Value, "########0.00")
                ' Focus moves to Text23 only when a stock row was found.
                .Text23.Focus()
            End If
        End With
        RsTemp = Nothing
        Nr = Nothing
        pNO = Nothing
        mTemp = Nothing
        BillDate = Nothing

    End Sub
    ''' <summary>
    ''' Returns the integer in FieldValue1 of the first parameter row whose FieldName1 is
    ''' ShowQuotationSeries, or 0 when there is no such row.
    ''' </summary>
    Function RkChkShowQuotationSeries() As Integer
        On Error Resume Next
        Dim retstr As Integer
        Dim mbshare As String = String.Empty
        retstr = 0
        Dim Conrs As New ADODB.Connection
        Dim mbRs As New ADODB.Recordset
        Conrs.ConnectionString = pms.G_Con.ConnectionString
        Conrs.Open()
        ' The lookup goes through GetParameter2DataTable with a filter expression, not through the
        ' connection opened above.
        Dim dr() As DataRow = GetParameter2DataTable("FieldName1='ShowQuotationSeries'", False, 0, False)
        If dr.Length > 0 Then
            ' If the stored value cannot be converted by CInt, the error is skipped and retstr
            ' stays 0.
            retstr = CInt(dr(0).Item("FieldValue1").ToString)
        End If
        If Conrs IsNot Nothing Then
            Conrs.Close()
        End If
        mbshare = Nothing
        'UPGRADE_NOTE: Object Conrs may not be destroyed until it is garbage collected.
        Conrs = Nothing
        'UPGRADE_NOTE: Object mbRs may not be destroyed until it is garbage collected.
        mbRs = Nothing
        Return retstr
    End Function
    ''' <summary>
    ''' Finds the discount for the party in Text28 and the product in Text70 by trying eight
    ''' discount queries in turn, from the most specific to the global default. The first query that
    ''' returns a row sets the return value and pms.less, and later queries are not run. It returns
    ''' Nothing when a required field is blank, the product is not found, or no query matches.
    ''' </summary>
    Function DiscountMasterSalesReturnQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim ChkPgmName As String = String.Empty
        Dim RsDisc As New ADODB.Recordset
        Dim RsProduct As New ADODB.Recordset
        Dim NOR As Integer = 0
        Dim DiscAmount As Double
        Dim PartyCode As Integer
        Dim ProdCode As Integer
        Dim CoCode As Integer
        ' The product group is held in a 20-character fixed-length string, so it is padded with
        ' spaces and is trimmed before use in SQL.
        Dim Fgrpcode As New VB6.FixedLengthString(20)
        Dim mMb As Integer
        Dim rk As String = String.Empty
        Dim rk1 As String = String.Empty
        Dim rk2 As String = String.Empty
        Dim rk3 As String = String.Empty
        Dim rk4 As String = String.Empty
        Dim rk5 As String = String.Empty
        Dim rk6 As String = String.Empty
        Dim rk7 As String = String.Empty
        Dim rk8 As String = String.Empty


        ' Resets the shared pms.less so early exits and no-match cases do not leave a value from
        ' an earlier call.
        pms.less = 0

        ' Both Text27 and Text53 must be non-blank before any lookup is done; their contents are
        ' only checked, while the codes come from Text28 and Text70.
        ChkPgmName = Form33.Text27.Text.trim()
        If ChkPgmName = "" Then Exit Function
        PartyCode = Val(Form33.Text28.Text)
        ChkPgmName = Form33.Text53.Text.trim()
        If ChkPgmName = "" Then Exit Function
        ProdCode = Val(Form33.Text70.Text)
        rk = "select * From product where pno1= " & CStr(ProdCode) & " "
        ' The product row supplies the group and company that the later discount levels key on.
        RsProduct.Open(rk, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        NOR = RsProduct.RecordCount
        If NOR > 0 Then
            Fgrpcode.Value = RsProduct.Fields("groupname").Value
            If IsDBNull(RsProduct.Fields("company").Value) Then CoCode = "" Else CoCode = RsProduct.Fields("company").Value
        Else
            Exit Function
        End If
        RsProduct.Close() : If RsProduct IsNot Nothing Then RsProduct.Close()
        ' Zero or a blank group in a discount row means that column is not part of the match. This
        ' first level needs a row for exactly this party and product with no company or group.
        rk1 = "select discount.* from  discount " & _
        "where partycode = " & PartyCode.ToString.Trim & " and prodcode=" & ProdCode.ToString.Trim & _
            " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        RsDisc.Open(rk1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If RsDisc.RecordCount > 0 Then
            ' The rate comes from the cash column when mMb is 2 and from the credit column when
            ' mMb is 1; with any other value DiscAmount keeps its last value.
            If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
            If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
            pms.less = RsDisc.Fields("lessby").Value
            DiscountMasterSalesReturnQ = DiscAmount
        Else
            '-----basis group name ------
            rk2 = "select discount.* from  discount " & _
              "where partycode = " & PartyCode.ToString.Trim & " and groupname='" & Replace(Fgrpcode.Value.ToString.Trim, "'", "''") & "'" & _
            " and prodcode=0 and companycode=0"
            ' Second level: this party with the product's group.
            RsDisc.Open(rk2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If RsDisc.RecordCount > 0 Then
                If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                pms.less = RsDisc.Fields("lessby").Value
                DiscountMasterSalesReturnQ = DiscAmount
            Else
                '-----basis company code ------
                rk3 = "select discount.* from  discount " & _
                 "where partycode = " & PartyCode.ToString.Trim & " and companycode=" & CoCode.ToString.Trim & _
                 " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                ' Third level: this party with the product's company, no group and no product.
                RsDisc.Open(rk3, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                If RsDisc.RecordCount > 0 Then
                    If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                    If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                    pms.less = RsDisc.Fields("lessby").Value
                    DiscountMasterSalesReturnQ = DiscAmount
                Else

                    '-----basis product code  no name ------
                    rk4 = "select discount.* from  discount " & _
                     "where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & ProdCode.ToString.Trim
                    ' Fourth level, tried for any party: a row for this product alone.
                    RsDisc.Open(rk4, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If RsDisc.RecordCount > 0 Then
                        If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                        If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                        pms.less = RsDisc.Fields("lessby").Value
                        DiscountMasterSalesReturnQ = DiscAmount
                    Else
                        rk5 = "select discount.* from  discount " & _
                    "where partycode = 0 and groupname ='" & Replace(Fgrpcode.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0"

                        ' Fifth level: a row for this group with no party.
                        RsDisc.Open(rk5, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        If RsDisc.RecordCount > 0 Then
                            If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                            If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                            pms.less = RsDisc.Fields("lessby").Value
                            DiscountMasterSalesReturnQ = DiscAmount
                        Else
                            rk6 = "select discount.* from   discount " & _
                    "where partycode = 0 and companycode =" & CoCode.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"

                            ' Sixth level: a row for this company with no party. For example, for
                            ' party 5, product 12, group G and company 3, the queries so far tried
                            ' 5+12, 5+G, 5+3, 12, G, and now 3.
                            RsDisc.Open(rk6, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            If RsDisc.RecordCount > 0 Then
                                If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                                If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                                pms.less = RsDisc.Fields("lessby").Value
                                DiscountMasterSalesReturnQ = DiscAmount
                            Else

                                rk7 = "select discount.* from  discount where partycode =" & PartyCode.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                ' Seventh level: a row for this party only, with product, company
                                ' and group all unset.
                                RsDisc.Open(rk7, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                If RsDisc.RecordCount > 0 Then
                                    If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                                    If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                                    pms.less = RsDisc.Fields("lessby").Value
                                    DiscountMasterSalesReturnQ = DiscAmount
                                Else

                                    rk8 = "select discount.* from  discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                    ' Last level: the single default row with every key unset,
                                    ' which applies to any party and product.
                                    RsDisc.Open(rk8, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                    If RsDisc.RecordCount > 0 Then
                                        If mMb = 2 Then DiscAmount = RsDisc.Fields("cash").Value
                                        If mMb = 1 Then DiscAmount = RsDisc.Fields("credit").Value
                                        pms.less = RsDisc.Fields("lessby").Value
                                        DiscountMasterSalesReturnQ = DiscAmount
                                    Else
                                        ' Reached only when none of the eight queries matched; the
                                        ' function then returns Nothing and pms.less stays 0.
                                        ChkPgmName = Nothing
                                        'UPGRADE_NOTE: Object RsProduct may not be destroyed until it is garbage collected.
                                        RsProduct = Nothing
                                        'UPGRADE_NOTE: Object RsDisc may not be destroyed until it is garbage collected.
                                        RsDisc = Nothing
                                        NOR = Nothing
                                        DiscAmount = Nothing
                                        ProdCode = Nothing
                                        PartyCode = Nothing
                                        CoCode = Nothing
                                        'UPGRADE_NOTE: Object Fgrpcode may not be destroyed until it is garbage collected.
                                        Fgrpcode = Nothing
                                        mMb = Nothing
                                        rk = Nothing
                                        rk1 = Nothing
                                        rk2 = Nothing
                                        rk3 = Nothing
                                        rk4 = Nothing
                                        rk5 = Nothing
                                        rk6 = Nothing
                                        rk7 = Nothing
                                        rk8 = Nothing
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Has an empty body, so calling it changes nothing on the form.
    ''' </summary>
    Public Sub SalesReturnListAddupQ(ByVal Form33 As Object)

    End Sub
End Module
