' Handles purchase challans: deleting a challan with its detail lines while taking their
' quantities back out of stock, checking whether a challan has already been turned into a purchase
' or transfer-in, and recalculating the amounts of the line being edited on Form21.
' PurchaseChaComboValidate sets the shared flag PurchaseChaValidateForConv and
' PurchaseChaComboValidatejk only reads it, so the validate call must run first for the current
' challan. Deletion works through DAO on pms.Db, while validation uses an ADODB recordset on
' pms.G_Con.
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module1500
    ''' <summary>
    ''' Deletes the challan whose sno is in Text26 unless either conversion flag is set. For each
    ''' detail line it logs, deletes and reduces stock by billed plus free plus replacement
    ''' quantity; for example 10, 2 and 0 take 12 off that product and batch. The header, labour
    ''' rows and multi-unit rows are removed afterwards.
    ''' </summary>
    Sub PurchaseChaDelete(ByRef myform As Form21, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim mystr As String
        Dim mstock As Double
        Dim lno As String
        Dim lpno As Integer
        Dim mcommon As pmsClsMultiUnit_UC

        Dim sno As String = myform.Text26.Text.Trim

        ' Single quotes are doubled so the challan number can sit inside the SQL string literal.
        Dim dbr3 As Recordset = pms.Db.OpenRecordset("select challan.* from challan where sno='" & Replace(sno, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        If dbr3.RecordCount > 0 Then
            If dbr3("convert").Value = True Or dbr3("convert_tin").Value = True Then
                MsgBox("Challan Already converted !! Can Not Delete !")
                Exit Sub
            End If
            ' Called before any detail or header row is removed.
            Sk_ModDeleRec.SK_SendToRecycle(sno, "SNO", 0, "challan", "PURCHALLAN", "challandetail", "Sno", "Pno1", "batchno", "qtybilled,qtyfree,qtyrepl", "0,1", "", "", "", "", "", "", "DEL")
            Dim rs2 As Recordset = pms.Db.OpenRecordset("select challandetail.* from challandetail where sno='" & Replace(sno, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
            ' The list is replaced here, so whatever the caller passed is dropped; on return it
            ' holds one "D" entry per deleted detail line.
            userLogProduct = New List(Of PmsUtl.UserLogModel)
            If rs2.RecordCount > 0 Then
                rs2.MoveFirst()
                While Not rs2.EOF
                    userLogProduct.Add(New PmsUtl.UserLogModel(rs2("pno1").Value, rs2("batchno").Value, 0, Val(rs2("discountper").Value), "D", Val(rs2("productpos").Value)))
                    ' A null godown name or MRP falls back to an empty string or 0.
                    Dim godownName As String = Trim(CStr(IIf(IsDBNull(rs2("godownname").Value), "", rs2("godownname").Value.ToString)))
                    Dim mrp As Double = Val(IIf(IsDBNull(rs2("mrp").Value), 0, rs2("mrp").Value))
                    mstock = rs2("qtybilled").Value
                    mstock = mstock + rs2("qtyfree").Value
                    mstock = mstock + rs2("qtyrepl").Value
                    ' Every field needed later is copied into locals before rs2.Delete, because
                    ' DAO will not read fields of a record once it has been deleted.
                    lpno = rs2("pno1").Value
                    Dim lpno2 As Integer = rs2("pno2").Value
                    lno = rs2("batchno").Value
                    DAODBEngine_definst.Workspaces(0).BeginTrans()
                    rs2.Delete()
                    DAODBEngine_definst.Workspaces(0).CommitTrans()

                    DAODBEngine_definst.Workspaces(0).BeginTrans()
                    ' The stock row is matched on pno1 and the trimmed batch number, and its
                    ' quantity drops by the summed line quantity.
                    mystr = "update  stock set quantity=quantity-" & mstock & " where pno1=" & lpno & " and batchno='" & Replace(lno.Trim, "'", "''") & "'"
                    pms.Db.Execute(mystr)
                    DAODBEngine_definst.Workspaces(0).CommitTrans()

                    ' Godown stock is only touched when Combo7 is visible; the stock movement is
                    ' skipped for a blank godown, but the verification still runs.
                    If myform.Combo7.Visible Then
                        If godownName <> "" Then dmSaveGodownStock(0, lpno, lno.Trim, mstock, mrp, godownName, "M", "")

                        asVerifyStockGodown(lpno, lno, False)
                    End If
                    rs2.MoveNext()
                End While
            End If

            ' The header row is deleted only after every detail line has been processed.
            DAODBEngine_definst.Workspaces(0).BeginTrans()
            dbr3.Delete()
            DAODBEngine_definst.Workspaces(0).CommitTrans()
            mystr = ""
            mystr = "delete * from PurchaseLabourDetail Where sno = '" & Replace(sno, "'", "''") & "' and type='PURCHALLAN'"
            pms.Db.Execute(mystr)
            mcommon = New pmsClsMultiUnit_UC
            ' Uses the untrimmed Text26 text, unlike the trimmed sno used above.
            mcommon.dmDeleteMultiUnit(myform.dtMUnitPurchl, myform.Text26.Text, 2201, 2, False)
        Else
            MsgBox("Invoice Not Found")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True, and sets PurchaseChaValidateForConv, only when every conversion flag set on
    ''' the challan points to a purchase or transfer-in row that still exists. If a flagged target
    ''' is missing, that flag and its reference are cleared and saved, and False is returned. An
    ''' unknown or unconverted challan leaves both results False.
    ''' </summary>
    Function PurchaseChaComboValidate(ByRef PckNo As Object) As Boolean
        On Error Resume Next
        PckNo = PckNo
        Dim rs, rs1, rs2 As New ADODB.Recordset
        PurchaseChaValidateForConv = False
        Dim strsql As String
        ' Concatenating "" turns a null or Nothing PckNo into an empty string before quoting.
        strsql = "select convert,convert_tin,Con_Inv,Con_InvTin from challan where sno='" & Replace(PckNo & "", "'", "''") & "'"
        rs.Open(strsql, pms.G_Con, 3, -1)
        If rs.RecordCount > 0 Then
            If rs("convert").Value = True Or rs("convert_tin").Value = True Then
                If rs("convert").Value = True Then
                    ' Con_Inv holds the sno of the purchase this challan became.
                    strsql = "select sno from purchase where sno = '" & Replace(rs("Con_Inv").Value & "", "'", "''") & "'"
                    rs1.Open(strsql, pms.G_Con, 3, -1)
                    If rs1.RecordCount = 0 Then
                        rs("convert").Value = False
                        rs("Con_Inv").Value = ""
                        rs.UpdateBatch(3)

                        rs.UpdateBatch(3)
                        PurchaseChaComboValidate = False
                        PurchaseChaValidateForConv = False
                        Exit Function
                    End If
                End If
                ' Reached only when the purchase check either passed or was not needed.
                If rs("convert_tin").Value = True Then
                    strsql = "select sno from transferin where sno = '" & Replace(rs("Con_InvTin").Value & "", "'", "''") & "'"
                    rs2.Open(strsql, pms.G_Con, 3, -1)
                    If rs2.RecordCount = 0 Then
                        rs("convert_tin").Value = False
                        rs("Con_InvTin").Value = ""
                        rs.UpdateBatch(3)

                        rs.UpdateBatch(3)
                        PurchaseChaComboValidate = False
                        PurchaseChaValidateForConv = False
                        Exit Function
                    End If
                End If
                PurchaseChaComboValidate = True
                PurchaseChaValidateForConv = True
                Exit Function
            Else

            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the stored conversion result and warns the user when it is True; it does no lookup
    ''' of its own.
    ''' </summary>
    Function PurchaseChaComboValidatejk() As Boolean
        On Error Resume Next
        PurchaseChaComboValidatejk = False
        If PurchaseChaValidateForConv = True Then
            PurchaseChaComboValidatejk = True
            MsgBox("Can't Modify this Record " & Chr(13) & "Record Already Converted", MsgBoxStyle.Information)
        End If
        PurchaseChaComboValidatejk = PurchaseChaComboValidatejk
    End Function

    ''' <summary>
    ''' Works out per-unit cost and line totals for the challan line being edited. It reads rate
    ''' Text8, quantity Text22 and scheme quantity Text21, and writes the discount, tax, amount and
    ''' net fields back to the form.
    ''' </summary>
    Sub PurchaseChaCal(ByRef myform As Form21)
        On Error Resume Next
        pms.Mytable70.Index = "taxplan1"
        Dim bcddisc As Double
        Dim rate As Double
        Dim schdisc As Double
        Dim sav As Double
        Dim lessp1 As Double
        Dim lesstax As Double
        Dim tottax, baseamt As Double
        Dim maxretail, dtt, net, ltamt, scheme, val1, val2, val3, disc1, disc2, disc3, disc4 As Double
        dtt = Val(myform.Text8.Text) 'RATE VAT EXCL EX TAX
        ' When the parameter is none of True, 1 or 2, val1, val2 and val3 stay 0, and net equals
        ' the rate.
        If KbModCommonForAll.GetParameterDataTable("stoponpurexcise", False, 0) = True Or
           KbModCommonForAll.GetParameterDataTable("stoponpurexcise", False, 0) = 1 Or KbModCommonForAll.GetParameterDataTable("stoponpurexcise", False, 0) = 2 Then
            val1 = 0
            val1 = Format(Val(myform.Text60.Text), "########0.00")
            val2 = 0
            val2 = Format(Val(myform.Text61.Text), "########0.00##")
            val3 = Format(val1 + val2, "########0.00##")
        End If
        net = dtt + val3
        sav = Val(myform.Text22.Text)
        scheme = Val(myform.Text21.Text)
        ' lessp1 is the gross amount over the paid quantity only; scheme units are not charged.
        lessp1 = (dtt * sav)
        ltamt = (net * sav)

        lesstax = (dtt + val1) * sav
        maxretail = Val(myform.Text66.Text)

        ' Takes the tax included in the amount as m/(m+100) of lesstax. For example, Text66 = 12
        ' and lesstax = 1120 give 12/112 × 1120 = 120.00.
        If maxretail <> 0 Then
            disc3 = CDbl(Format(Val(maxretail / (maxretail + 100)) * lesstax, "########0.00"))
            disc1 = (maxretail)
        Else
            disc1 = 0
            disc3 = disc1
        End If

        bcddisc = Val(myform.Text37.Text) 'DISC
        schdisc = Val(myform.Text36.Text) 'SCHEMEDIC
        ' disc2 is the percentage discount on the amount after disc3. For example, lessp1 1000,
        ' disc3 0 and 5% give 50.00, and disc4 = disc2 + disc3 is written to Text36.
        If bcddisc <> 0 Then
            disc2 = CDbl(Format(Val((lessp1 - disc3) * bcddisc) / 100, "########0.00"))
            disc4 = CDbl(Format(Val(disc2 + disc3), "########0.00"))
            myform.Text36.Text = disc4
            rate = bcddisc
        Else
            rate = 0
            disc2 = rate
            disc4 = Format(Val(disc2 + disc3), "########0.00")
            myform.Text36.Text = disc4
        End If
        Dim dicdisc1 As Decimal, dicdisc2 As Decimal, dicdisc3 As Decimal, dicdisc4 As Decimal
        ' These four discounts, taken from percentages in boxes 8–11 into 12–15, are only shown
        ' and do not enter baseamt here.
        dicdisc1 = Format((lessp1 * Val(myform.txtDiscCommon(8).Text) / 100), "#########0.00")
        dicdisc2 = Format((lessp1 * Val(myform.txtDiscCommon(9).Text) / 100), "#########0.00")
        dicdisc3 = Format((lessp1 * Val(myform.txtDiscCommon(10).Text) / 100), "#########0.00")
        dicdisc4 = Val(Format((lessp1 * Val(myform.txtDiscCommon(11).Text) / 100), "#########0.00"))
        myform.txtDiscCommon(12).Text = dicdisc1
        myform.txtDiscCommon(13).Text = dicdisc2
        myform.txtDiscCommon(14).Text = dicdisc3
        myform.txtDiscCommon(15).Text = dicdisc4

        tottax = pms.TaxCal(dtt, Val(myform.Text23.Text), sav, scheme, rate, myform.Combo10.Text, val3, 0, disc4, 0, Val(myform.Text2.Text), 0, 0)
        myform.Text35.Text = Format(Val(tottax), "########0.00")

        myform.Text9.Text = Format(Val(lessp1), "########0.00")
        ' Spreads the net amount over paid plus free units. For example, (1000 + 50 − 50) / (10 +
        ' 2) = 83.33, and then val1 and val2 are added per unit.
        baseamt = (Val(lessp1 + tottax - disc4)) / Val(sav + scheme)
        If baseamt = 0 And sav = 0 And scheme = 0 Then
            tottax = pms.TaxCal(dtt, Val(myform.Text23.Text), 1, 0, rate, myform.Combo10.Text, val3, 0, disc4, 0, Val(myform.Text2.Text), 0, 0)
            baseamt = dtt + tottax
        End If
        baseamt = baseamt + val1 + val2
        ' Zero quantities give 0/0, which is NaN, so it is reset to 0.
        If baseamt.ToString = "NaN" Then baseamt = 0
        ' With auto net on, Text38 is always overwritten; otherwise it is filled only when empty
        ' or ≤ 0 and left tabbable for manual entry. Text41 = (quantity + scheme) × unit cost.
        If KbModCommonForAll.GetParameterDataTable("pautonetcalculation", False, 0) = True Then
            myform.Text41.Text = Format(Val(sav + scheme) * baseamt, "########0.00")
            myform.Text38.Text = Val(baseamt)
            myform.Text38.TabStop = False
        ElseIf KbModCommonForAll.GetParameterDataTable("pautonetcalculation", False, 0) = False And Val(myform.Text38.Text) <= 0 Then
            myform.Text38.Text = Val(baseamt)
            myform.Text38.TabStop = True
            myform.Text41.Text = Format(Val(sav + scheme) * Val(myform.Text38.Text), "########0.00")
        End If


        'calculating total scheam discount
        Dim disc As Double
        Dim codis As Double
        disc = Val(myform.Text60.Text)
        codis = Val(myform.Text61.Text)
        ' Text62 = quantity × (Text60 + Text61). For example, 10 × (2 + 0.5) = 25.00.
        val1 = 0
        val1 = sav * disc
        val1 = val1 + (sav * codis)
        myform.Text62.Text = Format(Val(val1), "########0.00")
    End Sub

End Module
