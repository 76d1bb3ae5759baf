' Handles the product-release entry screen passed in as Form3109. It computes derived amounts on
' the form, validates the header before a release is accepted, and fills a pop-up grid with every
' stock batch of the chosen product so one can be picked. All three routines work on the form
' through its control names and read the database through the shared ADODB connection G_Con. Each
' runs under On Error Resume Next, so a failing query or missing field skips that statement
' instead of stopping the routine. The grid builder reads the product number from the product
' box's AccessibleDescription, so that must already be set when it runs.
Imports ADODB
Partial Module Module3109
    ''' <summary>
    ''' Recomputes two display fields. Text9 gets Text23 times Text8 and Text14 gets a copy of
    ''' Text12, both shown with two decimals; for example 2.5 and 4 give "10.00". Val reads only the
    ''' leading number, so blank or non-numeric boxes count as 0 rather than raising an error.
    ''' </summary>
    Sub ReleaseCalTotal(ByVal Form3109 As Object)
        On Error Resume Next
        Dim NetSchVal, ExciseVal, ShemeVal, TradeRate, SbeValue, SbrValue, SbpValue As Double
        SbpValue = Val(Form3109.Text23.Text) * Val(Form3109.Text8.Text)
        SbrValue = 0
        Form3109.Text9.Text = Format(SbpValue, "########0.00")
        ShemeVal = Val(Form3109.Text12.Text)
        NetSchVal = ShemeVal
        Form3109.Text14.Text = Format(NetSchVal, "########0.00")
        NetSchVal = 0 : ShemeVal = 0 : SbpValue = 0 : SbrValue = 0
    End Sub
    ''' <summary>
    ''' Validates the form before a save. It returns 2 when the save must stop; otherwise it returns
    ''' whatever pms.DateCheck gave for the date box. No return type is declared, so the result is
    ''' an Object: False at first, then the DateCheck value, then 2 on any failed check. Each
    ''' failure shows its message and moves focus to the box to correct.
    ''' </summary>
    Public Function ReleaseCheck(ByVal Form3109 As Object)
        On Error Resume Next
        ReleaseCheck = False
        Dim ss, commandstr As String
        Dim RelRec As Recordset
        ' Any positive result from DateCheck is treated as a rejected date and ends the checks
        ' before the number is looked at.
        ReleaseCheck = pms.DateCheck(Form3109.Text6)
        If ReleaseCheck > 0 Then ReleaseCheck = 2 : Exit Function
        ' The duplicate lookup runs only while the button reads "&Accept", so an existing number
        ' is not checked when the button has another caption.
        If Form3109.Command2.Text = ("&Accept") Then
            RelRec = New ADODB.Recordset
            If RelRec.State = 1 Then RelRec.Close()
            ' Invno is compared numerically through Val, so "0012" and "12" find the same row; any
            ' row at all counts as a duplicate.
            commandstr = "Select * from Release Where Invno=" & Val(Form3109.Text5.Text) & " "
            RelRec.Open(commandstr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Not RelRec.EOF Then
                MsgBox("Duplicate No. Can Not Be Accepted") : Form3109.Text5.Focus() : ReleaseCheck = 2 : Exit Function
            End If
        End If
        ' These checks run in order and stop at the first failure: a zero number, then a blank
        ' masked date, then a zero Text20, which is reported as no product selected.
        If Val(Form3109.Text5.Text) = 0 Then
            MsgBox("Please Enter The No.") : Form3109.Text5.Focus() : ReleaseCheck = 2 : Exit Function
        ElseIf DateFormatDll.Module1.IsMaskDateBlank(Form3109.Text6) Then
            MsgBox("Please Enter The Date") : Form3109.Text6.Focus() : ReleaseCheck = 2 : Exit Function
        ElseIf Val(Form3109.Text20.Text) = 0 Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product") : Form3109.TextPrd.Focus() : ReleaseCheck = 2 : Exit Function
        End If
        commandstr = Nothing
        ' RelRec is only created on the Accept path, hence the Nothing test before closing.
        If Not RelRec Is Nothing Then RelRec.Close()
        RelRec = Nothing
    End Function

    ''' <summary>
    ''' Builds the batch picker: one grid row for each stock row of the product in TextPrd, showing
    ''' packing, optional expiry date, batch, quantity, rates, the joined purchase schemes and the
    ''' net rate. It exits when the product box is blank, hides the grid when the product has no
    ''' stock rows, and otherwise finishes with the grid focused on its first data row.
    ''' </summary>
    Sub ReleaseGridAdd(ByVal Form3109 As Form3109)
        On Error Resume Next
        Dim vchNo, STKno, pno1 As String
        Dim Inci, incj, Tondform, ToPrint As Integer
        Dim qty As String
        Dim Dpurch, Dsale, Dtrade As String
        Dim Dquant1 As String
        Dim setname(14) As String
        Dim Totitems As Integer
        Dim BatchNo1 As String
        Dim TotaltoPrint As String
        Dim CPrice, Tolamt, TotMrp As Double
        Dim CommandStr, ssql, st As String
        Dim ParRec, stockrecord, StkRec, ProdRec, PurchRecord, purchasdtlrecrd As ADODB.Recordset
        stockrecord = New ADODB.Recordset : StkRec = New ADODB.Recordset : ProdRec = New ADODB.Recordset : ParRec = New ADODB.Recordset : PurchRecord = New ADODB.Recordset : purchasdtlrecrd = New ADODB.Recordset
        If ParRec.State = 1 Then ParRec.Close()
        ' The parameter table supplies the useexpdate switch, which decides whether an expiry-date
        ' column exists in both the header and every row.
        st = "select * from parameter" : ParRec.Open(st, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim Pno As Object
        Dim scm As String = String.Empty
        ToPrint = 0 : Dim ii As Integer : Dim ln As Integer
        Dim ipname As String = ""
        If ipname <> "" Then
            ii = ipname.LastIndexOf(" ") + 1
            ToPrint = Val(ipname.Substring(ii))
        End If
        ipname = Form3109.TextPrd.Text.Trim
        If ipname = "" Then Exit Sub
        ' The product number comes from the box's AccessibleDescription, not from its text; the
        ' text only has to be non-blank.
        Pno = Form3109.TextPrd.AccessibleDescription
        qty = ipname.Trim
        If stockrecord.State = 1 Then stockrecord.Close()
        ssql = "select stock.* from stock where pno1=" & Val(Pno).ToString.Trim & ""
        stockrecord.Open(ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If stockrecord.RecordCount > 0 Then stockrecord.MoveFirst()
        Dim reccheck As Integer = 0
        ' Rows are counted by walking the recordset, and the count sizes the grid; the cursor is
        ' rewound again before the fill loop.
        Do While Not stockrecord.EOF
            reccheck += 1
            stockrecord.MoveNext()
        Loop
        If reccheck = 0 Then Form3109.MSHFlexGrid2.Visible = False : Form3109.TextPrd.Focus() : Exit Sub
        Form3109.MSHFlexGrid2.Visible = True
        Form3109.MSHFlexGrid2.ClearStructure()
        Form3109.MSHFlexGrid2.FixedCols = 0
        ' Header names go into setname starting at index 1, so column n takes setname(n+1). With
        ' expiry dates on, 14 names are set and Inci ends at 14; without them it ends at 13,
        ' because Net Rate is the last name and is not followed by an increment.
        Inci = 1
        setname(Inci) = "P No." : Inci += 1
        setname(Inci) = "P Name" : Inci += 1
        setname(Inci) = "Packing" : Inci += 1
        If ParRec!useexpdate = True Then
            setname(Inci) = "Exp. Date" : Inci += 1
        End If
        setname(Inci) = BatchNo1 : Inci += 1
        setname(Inci) = "Quantity" : Inci += 1
        setname(Inci) = "P. Rate" : Inci += 1
        setname(Inci) = "T. Rate" : Inci += 1
        setname(Inci) = "S. Rate" : Inci += 1
        setname(Inci) = "M.R.P." : Inci += 1
        setname(Inci) = "I. Rate" : Inci += 1
        setname(Inci) = "MR Rate" : Inci += 1
        setname(Inci) = "Scheme" : Inci += 1
        setname(Inci) = "Net Rate"
        Form3109.MSHFlexGrid2.Cols = Inci
        ' One header row plus one row per stock record plus one spare. Rows whose product record
        ' is missing stay blank at the bottom, since Tondform only advances for filled rows.
        Form3109.MSHFlexGrid2.Rows = reccheck + 2
        For incj = 0 To Inci - 1
            Form3109.MSHFlexGrid2.Col = incj : Form3109.MSHFlexGrid2.Row = 0
            Form3109.MSHFlexGrid2.Text = setname(incj + 1)
        Next incj
        Tondform = 1
        If stockrecord.RecordCount > 0 Then stockrecord.MoveFirst()
        Dim dt7 As New DataTable()
        ' The multi-unit breakdown is fetched once for the whole product and then matched per
        ' batch inside the loop.
        If sectorId = 5 Or useMultiUnitGlb = 1 Then
            Dim obj As New pmsClsMultiUnit_UC
            dt7 = obj.getTabStripQtyInfoFromStockByQuery(Val(Pno))
        End If
        Do While Not stockrecord.EOF
            Inci = 0
            If StkRec.State = 1 Then StkRec.Close()
            ' A stock row is shown only if its product exists; its name and pack sizes come from
            ' the product table.
            pno1 = "select * from product where pno1=" & Val(stockrecord!pno1) & ""
            StkRec.Open(pno1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Not StkRec.EOF Then
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = stockrecord!pno1.ToString.Trim()
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 800 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = StkRec("pname")
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1200 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = StkRec("pack1").ToString.Trim() & " X " & StkRec("pack2").ToString.Trim()
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000 : Inci += 1
                If ParRec!useexpdate = True Then
                    If Not IsDBNull(stockrecord!expdate) Then
                        ' Expiry shows month and year only unless pms.UseDateInDMY is set; a null
                        ' expiry leaves the cell blank.
                        Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = Format(stockrecord!expdate, If(pms.UseDateInDMY = False, "MM/yyyy", "dd/MM/yyyy"))
                    Else
                        Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = ""
                    End If
                    Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000 : Inci += 1
                End If
                If Not IsDBNull(stockrecord!batchno) Then
                    Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = stockrecord!batchno
                Else
                    Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = ""
                End If
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000 : Inci += 1
                ' Quantity keeps one to three decimals: 12.5 shows as "12.5" and 3 as "3.0".
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = Format(Val(stockrecord("quantity").ToString), "########0.0##")


                If sectorId = 5 Or useMultiUnitGlb = 1 Then
                    Dim array() As DataRow
                    Dim addOnText As String = String.Empty
                    If dt7.Rows.Count > 0 Then
                        ' Single quotes in the batch number are doubled so the DataTable filter
                        ' expression stays valid. Only the first matching row is used, and its
                        ' columns "1" and "2" are appended to the quantity in brackets, joined by
                        ' a hyphen.
                        array = dt7.Select("batchno ='" & stockrecord!batchno.ToString.Replace("'", "''") & "'")
                        If array.Length > 0 Then
                            addOnText = " [" & array(0)("1") & "-" & array(0)("2") & "]"
                            Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) & addOnText
                        End If
                    End If
                End If


                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000 : Inci += 1
                ' The purchase rate column adds excise to the stored purchase rate before
                ' formatting.
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = DecimalUpto24Num((Val(stockrecord("purchaserate").ToString) + Val(stockrecord("excise").ToString)))
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = DecimalUpto24Num(Val(stockrecord("traderate").ToString))
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = DecimalUpto24Num(Val(stockrecord("salerate").ToString))
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = Format(Val(stockrecord("mrp").ToString), "########0.00")
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = DecimalUpto24Num(Val(stockrecord("instrate").ToString))
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = DecimalUpto24Num(Val(stockrecord("msrrate").ToString))
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                Dim ivno As Double = stockrecord!pno1
                Dim ibatchno As String = IIf(IsDBNull(stockrecord!batchno), "", stockrecord!batchno)
                Dim Scheme As String
                Scheme = ""
                ' The same recordset is reused for every stock row, so it must be closed before
                ' reopening; the Else branch holds a nested single-line If.
                If purchasdtlrecrd Is Nothing Then purchasdtlrecrd = New ADODB.Recordset Else If purchasdtlrecrd.State = 1 Then purchasdtlrecrd.Close()
                ' Schemes are collected from every purchase detail line with the same product and
                ' batch; quotes in the batch are doubled for the SQL literal.
                Dim sqlstr As String = "select purchasedetail.* from purchasedetail where (pno1=" & ivno.ToString.Trim & " and batchno='" & ibatchno.ToString.Trim.Replace("'", "''") & "')"
                purchasdtlrecrd.Open(sqlstr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Dim retstring As String
                If purchasdtlrecrd.RecordCount > 0 Then purchasdtlrecrd.MoveFirst()
                ' Null and empty schemes are skipped and the rest are joined with " / ", so "10+1"
                ' then "5+1" give "10+1 / 5+1".
                Do While Not purchasdtlrecrd.EOF
                    If Not IsDBNull(purchasdtlrecrd.Fields("scheme").Value) Then
                        retstring = String.Empty
                        retstring = IIf(IsDBNull(purchasdtlrecrd.Fields("scheme").Value), "", purchasdtlrecrd.Fields("scheme").Value)
                        If retstring.Length > 0 Then
                            If Scheme.Length > 0 Then
                                Scheme = Scheme & " / " : Scheme += purchasdtlrecrd.Fields("scheme").Value
                            Else : Scheme = purchasdtlrecrd.Fields("scheme").Value
                            End If
                        End If
                    End If
                    purchasdtlrecrd.MoveNext()
                Loop
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = Scheme
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000 : Inci += 1
                Form3109.MSHFlexGrid2.TextMatrix(Tondform, Inci) = DecimalUpto24Num(Val(stockrecord("netrate").ToString))
                Form3109.MSHFlexGrid2.ColWidth(Inci) = 1000
                Form3109.MSHFlexGrid2.ColAlignment(Inci) = 7 : Inci += 1
                ' Tondform advances only after a row is filled, so it always points at the next
                ' free grid row.
                Tondform += 1
            End If
            stockrecord.MoveNext()
            If stockrecord.EOF Then Exit Do
        Loop
        ' Selecting row 1, column 0 and focusing the grid leaves the first batch ready to pick.
        Form3109.MSHFlexGrid2.Col = 0 : Form3109.MSHFlexGrid2.Row = 1
        If Form3109.MSHFlexGrid2.Visible = True Then Form3109.MSHFlexGrid2.BringToFront() : Form3109.MSHFlexGrid2.Focus()
        vchNo = Nothing : STKno = Nothing : pno1 = Nothing : Inci = Nothing : incj = Nothing : Tondform = Nothing : ToPrint = Nothing : qty = Nothing : Dpurch = Nothing : Dsale = Nothing : Dtrade = Nothing : Dquant1 = Nothing : Totitems = Nothing : BatchNo1 = Nothing : TotaltoPrint = Nothing : CPrice = Nothing : Tolamt = Nothing : TotMrp = Nothing : CommandStr = Nothing : ssql = Nothing
        Pno = Nothing : ii = Nothing : ipname = Nothing : ln = Nothing : scm = Nothing : Erase setname
        If Not stockrecord Is Nothing Then stockrecord.Close()
        ' Each If here is single-line with colon-joined statements, so every later close sits
        ' inside the preceding If's Then part. ProdRec and PurchRecord are never opened, and the
        ' error handler absorbs the errors from closing them.
        stockrecord = Nothing : If Not StkRec Is Nothing Then StkRec.Close() : StkRec = Nothing : If Not ProdRec Is Nothing Then ProdRec.Close() : ProdRec = Nothing : If Not ParRec Is Nothing Then ParRec.Close() : ParRec = Nothing : If Not PurchRecord Is Nothing Then PurchRecord.Close() : PurchRecord = Nothing : If Not purchasdtlrecrd Is Nothing Then purchasdtlrecrd.Close() : purchasdtlrecrd = Nothing : st = Nothing
        On Error Resume Next
    End Sub
End Module
