' Works out printed totals for packing slips and sale invoices from a header recordset. Each
' function reads the header's invno and queries the matching detail rows (packdetail or
' saledetail) over the shared connection G_Con. It then adds one amount per row into a Double and
' returns it as formatted text. Trade-rate totals fetch stock.traderate for each row's product and
' batch, while MRP totals use line fields or TaxCalOnAmtProduct. The two ExtraAdj functions
' instead write footer adjustment rows to file number 1 and return a single space. Every function
' runs under On Error Resume Next, so errors never reach the caller and a returned total can be
' partial.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Module ModDos
    ''' <summary>
    ''' Sums traderate × (quantity + freequantity) over the slip's packdetail rows, so free goods
    ''' are valued at trade rate too; e.g. traderate 12.50, quantity 10, freequantity 2 adds 150.00.
    ''' </summary>
    Public Function PackingSlipPrintTRateTotalWithFree(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim myItemSno As Object
        Dim myTRate As Object
        Dim msale As New ADODB.Recordset
        Dim mStock As New ADODB.Recordset
        Dim mrecpos As String = String.Empty
        Dim mnetamount As Double = 0
        Mysno = MyTempSale.Fields("invno").Value
        ' The invno is left-trimmed and any single quote doubled before it is placed inside the
        ' SQL literal.
        msale.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If msale.RecordCount > 0 Then
            msale.MoveFirst()
            mnetamount = 0

            While Not msale.EOF
                ' One stock recordset is reused for every detail row; it must be closed (State 1
                ' is open) before Open is called again, since ADO refuses to open a recordset that
                ' is already open.
                If mStock.State = 1 Then mStock.Close()
                ' Str puts a leading space before a positive number, which LTrim removes;
                ' appending "" turns a Null batchno into an empty string before quotes are
                ' doubled.
                mStock.Open("select stock.traderate from stock where pno1=" & LTrim(Str(msale.Fields("pno1").Value)) & " and batchno ='" & Replace(msale.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' A row with no stock match for its pno1 and batchno adds nothing; if several
                ' match, the first record is used.
                If mStock.RecordCount > 0 Then
                    mnetamount = mnetamount + (mStock.Fields("traderate").Value * (msale.Fields("quantity").Value + msale.Fields("freequantity").Value))
                End If
                msale.MoveNext()
            End While
        End If


        ' "######0.00" always gives at least one integer digit and two decimals, and RSet
        ' right-aligns it in a 10-character field, e.g. 150 becomes "    150.00".
        mrecpos = RSet(Format(mnetamount, "######0.00"), 10)
        PackingSlipPrintTRateTotalWithFree = mrecpos
    End Function
    ''' <summary>
    ''' Adds the value TaxCalOnAmtProduct returns for every packdetail row of the slip; the result
    ''' is formatted to two decimals but not padded.
    ''' </summary>
    Public Function PackingSlipPrintMrpTotal(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim mstring As Object
        Dim mTotalamt As Object
        Dim mSale As New ADODB.Recordset
        Mysno = MyTempSale.Fields("invno").Value
        mSale.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "' ", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim mnetamount As Double = 0
        If mSale.RecordCount > 0 Then
            mSale.MoveFirst()
            mnetamount = 0
            While Not mSale.EOF

                ' Quantity and freequantity are both passed in, so how free goods count toward
                ' this total depends on TaxCalOnAmtProduct.
                mnetamount = mnetamount + TaxCalOnAmtProduct(mSale.Fields("rate").Value, mSale.Fields("mrp").Value, mSale.Fields("quantity").Value, mSale.Fields("freequantity").Value, mSale.Fields("discountper").Value, mSale.Fields("taxper").Value)
                mSale.MoveNext()
            End While
        End If
        mstring = Format(mnetamount, "######0.00")
        mTotalamt = mstring
        PackingSlipPrintMrpTotal = mTotalamt
    End Function

    ''' <summary>
    ''' Computes exactly the same sum as PackingSlipPrintMrpTotal, from the same columns passed to
    ''' TaxCalOnAmtProduct.
    ''' </summary>
    Public Function PackingSlipPrintMrpTotalWithFree(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim mstring As Object
        Dim mTotalamt As Object
        Dim mSale As New ADODB.Recordset
        Mysno = MyTempSale.Fields("invno").Value
        mSale.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "' ", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim mnetamount As Double = 0
        If mSale.RecordCount > 0 Then
            mSale.MoveFirst()
            mnetamount = 0
            While Not mSale.EOF
                mnetamount = mnetamount + TaxCalOnAmtProduct(mSale.Fields("rate").Value, mSale.Fields("mrp").Value, mSale.Fields("quantity").Value, mSale.Fields("freequantity").Value, mSale.Fields("discountper").Value, mSale.Fields("taxper").Value)
                mSale.MoveNext()
            End While
        End If
        mstring = Format(mnetamount, "######0.00")
        mTotalamt = mstring
        PackingSlipPrintMrpTotalWithFree = mTotalamt
    End Function
    ''' <summary>
    ''' Values only the free goods on a packing slip, at MRP; e.g. mrp 20 with freequantity 3 adds
    ''' 60.00, and rows with no free quantity add 0.
    ''' </summary>
    Public Function PackingSlipPrintMrpTotalFree(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim mstring As Object
        Dim mTotalamt As Object
        Dim mSale As New ADODB.Recordset
        Dim mnetamount As Double = 0
        Mysno = MyTempSale.Fields("invno").Value
        mSale.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If mSale.RecordCount > 0 Then
            mSale.MoveFirst()
            mnetamount = 0
            While Not mSale.EOF
                mnetamount = mnetamount + (mSale.Fields("mrp").Value * mSale.Fields("freequantity").Value)
                mSale.MoveNext()
            End While
        End If
        mstring = Format(mnetamount, "######0.00")
        mTotalamt = mstring
        PackingSlipPrintMrpTotalFree = mTotalamt
    End Function
    ''' <summary>
    ''' Sums mrp × quantity over the invoice's saledetail rows, leaving free quantity out; e.g. mrp
    ''' 25 × quantity 4 adds 100.00. The recpos ordering does not change the sum.
    ''' </summary>
    Public Function SaleMrpTotal(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim mstring As Object
        Dim mTotalamt As Object
        Dim msale As New ADODB.Recordset
        Mysno = MyTempSale.Fields("invno").Value
        msale.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim mnetamount As Double = 0
        If msale.RecordCount > 0 Then
            msale.MoveFirst()
            mnetamount = 0
            While Not msale.EOF
                mnetamount = mnetamount + (msale.Fields("mrp").Value * msale.Fields("quantity").Value)
                msale.MoveNext()
            End While
        End If
        mstring = Format(mnetamount, "######0.00")
        mTotalamt = mstring
        SaleMrpTotal = mTotalamt
    End Function

    ''' <summary>
    ''' Prints the invoice's footer adjustments only when the header's otheradj is non-zero, reading
    ''' footerdetail rows of type SALE whose mno equals invno. The left join to party keeps rows
    ''' whose pcode has no party name.
    ''' </summary>
    Public Function SaleExtraAdj(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim mString As Object
        Dim msale As New Recordset
        If MyTempSale.Fields("otheradj").Value <> 0 Then
            msale.Open("select footerdetail.*,party.pname from footerdetail left join party on footerdetail.pcode=party.pcode where mno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 'SALE' ", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If msale.RecordCount > 0 Then
                msale.MoveFirst()
                Dim i As Object
                While Not msale.EOF
                    ' File number 1 must already be open for output; a Chr(15) control character
                    ' is written ahead of each adjustment row.
                    Print(1, TAB(1), Chr(15))
                    i = i + 1
                    ' A positive dramount is printed as it stands; otherwise cramount is printed
                    ' negated, so a credit of 50 shows as -50.00.
                    If msale.Fields("dramount").Value > 0 Then
                        Print(1, TAB(1), "[#]A/c:", msale.Fields("pname").Value & " Amount :" & Format(msale.Fields("dramount").Value, "#######0.00"))
                    Else
                        Print(1, TAB(1), "[#]A/c:", msale.Fields("pname").Value & " Amount :" & Format(msale.Fields("cramount").Value * -1, "#######0.00"))
                    End If
                    msale.MoveNext()
                End While
            End If
        End If
        ' The adjustments go straight to the output file, so the caller only gets a single space
        ' to place in the layout.
        mString = " "
        SaleExtraAdj = mString
    End Function
    ''' <summary>
    ''' Same printing as SaleExtraAdj, but for footerdetail rows of type TOUT belonging to this
    ''' invno.
    ''' </summary>
    Public Function ToutExtraAdj(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim mString As Object
        Dim msale As New Recordset
        If MyTempSale.Fields("otheradj").Value <> 0 Then
            msale.Open("select footerdetail.*,party.pname from footerdetail left join party on footerdetail.pcode=party.pcode where mno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 'TOUT' ", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If msale.RecordCount > 0 Then
                msale.MoveFirst()
                Dim i As Object
                While Not msale.EOF
                    Print(1, TAB(1), Chr(15))
                    i = i + 1
                    If msale.Fields("dramount").Value > 0 Then
                        Print(1, TAB(1), "[#]A/c:", msale.Fields("pname").Value & " Amount :" & Format(msale.Fields("dramount").Value, "#######0.00"))
                    Else
                        Print(1, TAB(1), "[#]A/c:", msale.Fields("pname").Value & " Amount :" & Format(msale.Fields("cramount").Value * -1, "#######0.00"))
                    End If
                    msale.MoveNext()
                End While
            End If
        End If
        mString = " "
        ToutExtraAdj = mString
    End Function
    ''' <summary>
    ''' Sums traderate × quantity over the saledetail rows, leaving free goods out; rows with no
    ''' stock match for product and batch add nothing. mnetamount starts at 0 as a Double default.
    ''' </summary>
    Public Function SalePrintTRateTotal(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim myItemSno As Object
        Dim myTRate As Object
        Dim msale As New ADODB.Recordset
        Dim mStock As New ADODB.Recordset
        Dim mrecpos As String = String.Empty
        Dim mnetamount As Double
        Mysno = MyTempSale.Fields("invno").Value
        msale.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If msale.RecordCount > 0 Then
            msale.MoveFirst()
            While Not msale.EOF
                If mStock.State = 1 Then mStock.Close()
                mStock.Open("select stock.traderate from stock where pno1=" & LTrim(Str(msale.Fields("pno1").Value)) & " and batchno ='" & Replace(msale.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If mStock.RecordCount > 0 Then
                    mnetamount = mnetamount + (mStock.Fields("traderate").Value * msale.Fields("quantity").Value)
                End If
                msale.MoveNext()
            End While
        End If


        mrecpos = RSet(Format(mnetamount, "######0.00"), 10)


        SalePrintTRateTotal = mrecpos
    End Function
    ''' <summary>
    ''' Sale-invoice version of the trade-rate total that includes free goods: traderate × (quantity
    ''' + freequantity), e.g. 8.00 × (5 + 1) adds 48.00.
    ''' </summary>
    Public Function SalePrintTRateTotalWithFree(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim Mysno As Object
        Dim myItemSno As Object
        Dim myTRate As Object
        Dim msale As New ADODB.Recordset
        Dim mStock As New ADODB.Recordset
        Dim mrecpos As String = String.Empty
        Dim mnetamount As Double
        Mysno = MyTempSale.Fields("invno").Value
        msale.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If msale.RecordCount > 0 Then
            msale.MoveFirst()
            mnetamount = 0
            While Not msale.EOF
                If mStock.State = 1 Then mStock.Close()
                mStock.Open("select stock.traderate from stock where pno1=" & LTrim(Str(msale.Fields("pno1").Value)) & " and batchno ='" & Replace(msale.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If mStock.RecordCount > 0 Then
                    mnetamount = mnetamount + (mStock.Fields("traderate").Value * (msale.Fields("quantity").Value + msale.Fields("freequantity").Value))
                End If
                msale.MoveNext()
            End While
        End If


        mrecpos = RSet(Format(mnetamount, "######0.00"), 10)


        SalePrintTRateTotalWithFree = mrecpos
    End Function
    ''' <summary>
    ''' Counts cases on an invoice. For each row, the units are quantity + freequantity + repqty,
    ''' and product.noofcase gives units per case.
    ''' </summary>
    Public Function SalePrintCasesTotal(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next

        Dim mQty, mModQty, MycaseQty, Mysno, MyitemSno, mcases, mWholeCases As Object
        Dim msale As New ADODB.Recordset
        Dim mproduct As New ADODB.Recordset
        mcases = 0
        Mysno = MyTempSale.Fields("invno").Value
        msale.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(Mysno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If msale.RecordCount > 0 Then
            msale.MoveFirst()
            MycaseQty = 0
            While Not msale.EOF
                MyitemSno = msale.Fields("pno1").Value
                If mproduct.State = 1 Then mproduct.Close()
                ' Looks up the product row by pno1, trimmed of the leading space that Str adds, on
                ' a recordset that is closed and reopened for each detail row.
                mproduct.Open("select noofcase from product where pno1 =" & LTrim(RTrim(Str(MyitemSno))), G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                mQty = mproduct.Fields("noofcase").Value
                ' A non-negative noofcase divides the units; an exact division counts in full,
                ' e.g. 24 units at 12 per case adds 2.
                If mQty >= 0 Then
                    If (msale.Fields("quantity").Value + msale.Fields("freequantity").Value + msale.Fields("repqty").Value) / mQty = Int((msale.Fields("quantity").Value + msale.Fields("freequantity").Value + msale.Fields("repqty").Value) / mQty) Then
                        MycaseQty = Format((msale.Fields("quantity").Value + msale.Fields("freequantity").Value + msale.Fields("repqty").Value) / mQty, "########0")
                    Else
                        ' When the units don't divide evenly, only whole cases count, e.g. 30
                        ' units at 12 per case adds 2. The 6-unit remainder goes to mModQty and is
                        ' not added to the total.
                        mWholeCases = Int((msale.Fields("quantity").Value + msale.Fields("freequantity").Value + msale.Fields("repqty").Value) / mQty)
                        mModQty = (msale.Fields("quantity").Value + msale.Fields("freequantity").Value + msale.Fields("repqty").Value) Mod mQty
                        MycaseQty = mWholeCases
                    End If
                Else
                    ' A negative noofcase multiplies the units by its magnitude instead, e.g. 5
                    ' units with noofcase -2 adds 10.00.
                    MycaseQty = Format((msale.Fields("quantity").Value + msale.Fields("freequantity").Value + msale.Fields("repqty").Value) * (mQty * -1), "########0.00")
                End If
                ' MycaseQty may hold formatted text; with Option Strict Off the late-bound +
                ' converts it to a number before it is added to mcases.
                mcases = mcases + MycaseQty
                msale.MoveNext()
            End While
        End If
        ' Str gives a positive total a leading space, which LTrim strips, so the count comes back
        ' as plain text such as "4".
        SalePrintCasesTotal = (LTrim(Str(mcases)))
    End Function
End Module
