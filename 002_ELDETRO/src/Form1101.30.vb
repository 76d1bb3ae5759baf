' Handles the Enter key in the product box of the transfer-out entry form. It first sorts the
' typed or scanned text into one of three input kinds: manual entry, a bare product code, or a
' two-part code. Each kind resolves a product number, which is kept in
' TextPrd.AccessibleDescription or NoR. It then shows the product group's special remarks and
' stops if billing for that group is blocked. Next it picks a stock batch, through the batch
' browser when several rows match or by filling the form directly when exactly one matches. Last
' it sets tax, rate, discount and focus, and returns False on every abort.
Imports pmsCommonNet4v2.pms
Imports pmsCommonNet4v2.Common2
Imports System.Math
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic
Partial Friend Class Form1101
    Inherits Form

    ''' <summary>
    ''' Returns True when the key was handled through to the end, and False when a check aborts
    ''' entry. Those checks are a blocked product, a stopped group, an unknown product, no matching
    ''' stock or a rejected batch. Keys other than Enter skip both branches and still return True.
    ''' Form controls carry the state between steps. Text13 receives the batch number, Text43 the
    ''' MRP, Text8 the rate, and TextPrd.AccessibleDescription the product number that the lookups
    ''' and the batch browser read back.
    ''' </summary>
    Function asWorkFormBarCodeTOUT(ByRef KeyAscii As Short) As Boolean
        ' A runtime error anywhere below does not reach the caller. Execution moves on to the next
        ' statement, so later steps run with whatever values earlier steps managed to set.
        On Error Resume Next
        Dim ItemNo, strSale As String, Sl_No As Integer, FstrStr As String
        Dim Dis As Object, StrZeroD As Double, StrQ0 As String, k As Integer
        Dim StrQ1 As String, Rs5 As Recordset, slectionquery As String
        Dim StrQ2 As String, Rs3 As Recordset, StrQ3 As String, StrQ4 As String
        Dim StrP7 As String, V1 As Integer, StrQ7 As String, i1 As Integer
        Dim StrQ8 As String, StrQA As String, StrQB As String, StrQC As String
        Dim StrQD As String, StrQE As String, StrQF As String, StrQG As String
        Dim StrQH As String, StrQI As String, StrQJ As String, Sle As String
        Dim strScanCode As String, strGetProductName As String
        Dim strUPcCode As String, Rs4 As Recordset, New_Focus As Integer
        Dim dblStep26 As Double, i26 As Integer, k26 As Integer, VACid As Integer
        Dim rst As Recordset, Rs4i As Recordset, strMRP As String, dblQty As Double
        Dim mrr As Boolean, mrp As Double, tout As Integer, i19 As Integer
        Dim price As Double
        Dim NoR As Integer
        Dim _Err As Integer, dockey As Double
        Dim StrQQ As String, StrQZ As DataRow()
        Dim strBarcodeString As String
        Dim dxx As DataTable
        Dim objSalePlanCode As Object
        Dim excisetax As Double
        Dim iscode As Integer
        Dim exciseVal As Double
        Dim Salepoint As Integer
        Dim dptvalue As Double
        Dim Rs4k As Recordset
        Dim pnocall As Integer
        Dim TaxNameVat As String
        Dim strRecord5 As String
        Dim ibarcode As Integer
        Dim strbarcode As String
        Dim vch As Object
        Dim prdFound As Boolean
        Dim Selection As Integer
        ' The barcode classification only runs when the BarCodeActive parameter is above zero.
        ' Otherwise ibarcode keeps its default of 0, and every Enter takes the manual-entry
        ' branch.
        If GetParameterDataTable("BarCodeActive", False, 0) > 0 Then
            strbarcode = TextPrd.Text.Trim
            ' Walks backwards to the last space. For "ABC 125.50" the loop stops at NoR = 4. With
            ' no space the loop runs out at NoR = 0, so strMRP becomes the whole text.
            For NoR = Len(strbarcode) To 1 Step -1
                If Mid(strbarcode, NoR, 1) = " " Then Exit For
            Next
            strMRP = Mid(strbarcode, NoR + 1, Len(strbarcode))
            ' With no space, NoR - 1 is -1 and Mid raises an error for a negative length. Under
            ' Resume Next, strUPcCode is then left as Nothing, and the next line turns it into an
            ' empty string.
            strUPcCode = Mid(strbarcode, 1, NoR - 1)
            If strUPcCode Is Nothing Then strUPcCode = ""
            ' Both BarCodeActive ranges sort the text the same way here; the split between below 5
            ' and 5 or more only matters later, in the two-part branch. Kind 0 means empty text.
            ' Kind 2 means the part after the last space is a positive number and the part before
            ' it is not blank: "ABC 125.50" gives 2. Kind 1 covers everything else: "8901234" has
            ' no leading part, and "ABC X12" has Val("X12") = 0.
            If GetParameterDataTable("BarCodeActive", False, 0) < 5 Then
                If strbarcode = "" Then
                    ibarcode = 0
                ElseIf Val(strMRP) > 0 And Trim(strUPcCode) <> "" Then
                    ibarcode = 2
                Else
                    ibarcode = 1
                End If
            Else
                If strbarcode = "" Then
                    ibarcode = 0
                ElseIf Val(strMRP) > 0 And Trim(strUPcCode) <> "" Then
                    ibarcode = 2
                Else
                    ibarcode = 1
                End If
            End If
        End If
        StrP7 = String.Empty
        ' Manual path: Enter with empty text, or with barcode handling switched off.
        If KeyAscii = 13 And ibarcode = 0 Then
            If TextPrd.Text <> "" Then
                Dim strnewitemno As String
                strnewitemno = TextPrd.Text
                TextPrd.AccessibleDescription = 0
                pms.Mytable8.Index = "product3"
                pms.Mytable8.Seek("=", strnewitemno)
                If pms.Mytable8.NoMatch = False Then
                End If
            End If
            ' Resolves the typed text to a product. The product number is then read back from
            ' TextPrd.AccessibleDescription, which the following lines rely on.
            Dis = ProductShowPno1PNameFindTxt(TextPrd, False)
            ItemNo = Dis
            Salepoint = 0
            NoR = Val(TextPrd.AccessibleDescription)
            ' Positions Mytable8 on the resolved product number through the product1 index.
            pms.Mytable8.Index = "product1"
            pms.Mytable8.Seek("=", Val(NoR))
            ' An empty product box opens the product browser instead. Its return value replaces
            ' NoR and decides, at the next batch step, whether batch browsing follows.
            If TextPrd.Text.Trim = "" Then
                pnocall = 1
                pnocall = GetParameterDataTable("prodselection", False, 0)

                Dim ptype As String = "TRANSFEROUT"
                Dim pfrom As Integer = 1
                Dim aschk As Boolean = True
                Dim strAdd As String = ""
                Dim transaction As String = "TOUT"
                Dim strEdit As String = ""
                Dim cbopartycode As Integer = asToutPartyCode(TextParty.Text)
                Dim hdrow As Integer = asBrowsProduct(ptype, P_ProdForm, TextPrd, Text70, Text13, Text13, P_PrdCount, pfrom, aschk, strAdd, transaction, strEdit, cbopartycode, JK_ProdForm, "")
                NoR = hdrow
                Dis = ProductShowPno1PNameFindTxt(TextPrd, False)
                ItemNo = Dis
                ' The block check reads the product number from whichever control has focus, not
                ' from TextPrd directly.
                If PrdBlockCheck(Val(ActiveControl.AccessibleDescription)) = True Then
                    Return False
                End If
                'Code for Showing Special Remarks stored in Group Master
                strGetProductName = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
                ' Looks up the product's group row. A non-blank SpecialRemarks is shown as a
                ' message, and a stopbilling value above 0 aborts with False. When no group row is
                ' found, both stay at their defaults and nothing is shown.
                Rs4i = pms.Db.OpenRecordset(strGetProductName, RecordsetTypeEnum.dbOpenDynaset)
                Dim strMessage As String = "", dblStopBilling As Integer = 0, intCount As Integer = 0
                intCount = 0
                If Rs4i.RecordCount > 0 Then
                    If Not IsDBNull(Rs4i.Fields("specialRemarks").Value) Then
                        If Rs4i.Fields("specialRemarks").Value.ToString() <> "" Then
                            strMessage = Rs4i.Fields("specialRemarks").Value.ToString().Trim()
                        Else
                            strMessage = ""
                        End If
                    Else
                        strMessage = ""
                    End If
                    If Not IsDBNull(Rs4i.Fields("stopbilling").Value) Then
                        dblStopBilling = Rs4i.Fields("stopbilling").Value
                    Else
                        dblStopBilling = 0
                    End If
                End If
                If strMessage <> "" Then
                    MsgBox(strMessage)
                End If
                If dblStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Return False
                End If
                'Code for Showing Special Remarks stored in Group Master

                If NoR = 0 Then
' Batch selection only runs when the product browser returned 0. The label is the re-entry point
' when the chosen batch is rejected below.
StartBtch11:
                    txtFalseFocus.Focus()
                    ' The batch browser gets the same batch, MRP and rate controls that the
                    ' single-batch paths further down fill directly. Focus is moved to
                    ' txtFalseFocus first, so the product box is not the active control while it
                    ' runs.
                    Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)
                    ' Copies the rate chosen from the batch into txtCommon(2) and resets its Tag
                    ' to 0.
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0
                    vch = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    ' A result of 2 from the sold-before-purchase-date check clears the batch and
                    ' reopens the browser. This repeats until the check returns another value.
                    If vch = 2 Then Text13.Text = "" : GoTo StartBtch11
                    ' Once a batch is accepted, the sale plan is applied. Hot information is shown
                    ' only when the touthotinfo parameter is set. Excise is fetched only when its
                    ' box is visible, and Label300 shows the rate including tax.
                    Call asSetSalePlan(Me)
                    If GetParameterDataTable("touthotinfo", False, 0) = True Then
                        Call TransferOutHotInformation(Me)
                    End If
                    If txtExcise.Visible = True Then
                        excisetax = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        txtExcise.Text = CStr(excisetax)
                    End If
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                End If
            Else
                ' A non-empty product box always goes on to batch browsing; no browser return
                ' value gates it.
                Dis = ProductShowPno1PNameFindTxt(TextPrd, False)
                ItemNo = Dis
                If PrdBlockCheck(Val(ActiveControl.AccessibleDescription)) = True Then
                    Return False
                End If
                'Code for Showing Special Remarks stored in Group Master
                strGetProductName = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & TextPrd.AccessibleDescription
                ' Same remarks and stop-billing check as the empty-box path, keyed here by the raw
                ' AccessibleDescription text rather than its numeric value.
                Rs4i = pms.Db.OpenRecordset(strGetProductName, RecordsetTypeEnum.dbOpenDynaset)
                Dim strMessage As String = "", dblStopBilling As Integer = 0, intCount As Integer = 0
                intCount = 0
                If Rs4i.RecordCount > 0 Then
                    If Not IsDBNull(Rs4i.Fields("specialRemarks").Value) Then
                        If Rs4i.Fields("specialRemarks").Value <> "" Then
                            strMessage = Rs4i.Fields("specialRemarks").Value.ToString().Trim()
                        Else
                            strMessage = ""
                        End If
                    Else
                        strMessage = ""
                    End If
                    If Not IsDBNull(Rs4i.Fields("stopbilling").Value) Then
                        dblStopBilling = Rs4i.Fields("stopbilling").Value
                    Else
                        dblStopBilling = 0
                    End If
                End If
                If strMessage <> "" Then
                    MsgBox(strMessage)
                End If
                If dblStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Return False
                End If
                'Code for Showing Special Remarks stored in Group Master

StartBtch12:
                txtFalseFocus.Focus()
                Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)
                txtCommon(2).Text = Text8.Text
                txtCommon(2).Tag = 0
                i26 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                ' Same reject-and-rebrowse loop as above, re-entering at StartBtch12.
                If i26 = 2 Then Text13.Text = "" : GoTo StartBtch12
                Call asSetSalePlan(Me)
                If GetParameterDataTable("touthotinfo", False, 0) = True Then
                    Call TransferOutHotInformation(Me)
                End If
                If txtExcise.Visible = True Then
                    excisetax = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                    txtExcise.Text = CStr(excisetax)
                End If
                Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
            End If
        ElseIf KeyAscii = 13 And ibarcode > 0 Then
            ' Kind 1, a single product code. Only the text after the last space is used.
            ' LastIndexOf returns -1 when there is no space, which gives Sl_No = 0, so "8901234"
            ' is used whole and "XY 8901" gives "8901".
            If (ibarcode = 1) Then
                'Product Code
                strScanCode = TextPrd.Text
                Sl_No = strScanCode.LastIndexOf(" ") + 1
                strUPcCode = strScanCode.Substring(Sl_No)

                ' Loads the shared product table into KbModCommonForAll.Product when it is missing
                ' or empty, before the lookups that follow.
                If KbModCommonForAll.Product Is Nothing OrElse KbModCommonForAll.Product.Rows.Count = 0 Then
                    dxx = Nothing
                    KbCreateDataTableForAllQueries(dxx, "PRODUCT", "", 1, "", 0, Nothing, "")
                End If

                ' Looks the code up as a product code: it is upper-cased, and any single quote is
                ' doubled for the SQL literal. With no match, the code itself is taken as the
                ' product number, so "00123" gives 123 and "ABC" gives 0. A match with a null pno1
                ' also gives 0.
                strGetProductName = "select pno1, pname from product where pno ='" & Replace(strUPcCode.Trim().ToUpper(), "'", "''") & "'"
                Dim rs4R As Recordset = Nothing

                rs4R = pms.Db.OpenRecordset(strGetProductName, RecordsetTypeEnum.dbOpenDynaset)
                If rs4R.RecordCount = 0 Then
                    NoR = Val(strUPcCode)
                ElseIf Not IsDBNull(rs4R.Fields("pno1").Value) Then
                    NoR = rs4R.Fields("pno1").Value
                Else
                    NoR = 0
                End If
                prdFound = True

                strGetProductName = "select pno1, pname from product where pno1=" & NoR
                ' Checks that the product number exists. When it does not, and the
                ' CREATEPRODIFNOTEXIST parameter is 1, the scanned text is handed to product
                ' creation and the product browser opens. The box is then cleared and entry ends
                ' with False. Without that setting, prdFound turns False and the invalid-entry
                ' message follows.
                Rs4i = pms.Db.OpenRecordset(strGetProductName, RecordsetTypeEnum.dbOpenDynaset)
                If Rs4i.RecordCount = 0 Then
                    Dim rffDtParam2 As DataRow()
                    rffDtParam2 = GetParameter2DataTable("fieldname1='CREATEPRODIFNOTEXIST'", False, 0, False)
                    If rffDtParam2.Length > 0 Then
                        If rffDtParam2(0)("fieldvalue1") = 1 Then
                            asCreateProductFromALT_C(TextPrd.Text)
                            Dim ptype As String = "TRANSFEROUT"
                            Dim pno As Integer = 0
                            Dim pfrom As Integer = 1
                            Dim aschk As Boolean = False
                            Dim strAdd As String = ""
                            Dim transaction As String = "TOUT"
                            Dim strEdit As String = ""
                            Dim cbopartycode As Integer = asToutPartyCode(TextParty.Text)
                            Dim hdrow As Integer = asBrowsProduct(ptype, P_ProdForm, TextPrd, Text70, Text13, Text13, pno, pfrom, aschk, strAdd, transaction, strEdit, cbopartycode, JK_ProdForm, "")

                            TextPrd.Text = ""
                            TextPrd.Focus()
                            Return False
                        End If
                    End If
                    prdFound = False
                End If

                If Not prdFound Then
                    MsgBox("Invalid Entry!" & vbCr & vbCr & "Possible Causes: " & vbCr & "1. Bar Code scanner is not scanning properly." & vbCr & "2. The product which you have entered is invalid or not found in product list." & vbCr & vbCr & "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                    TextPrd.Focus()
                    TextPrd.SelectAll()
                    Return False
                End If

                'Code for Showing Special Remarks stored in Group Master
                strGetProductName = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(NoR).ToString().Trim()
                ' Same remarks and stop-billing check, keyed by the product number resolved just
                ' above.
                Rs4i = pms.Db.OpenRecordset(strGetProductName, RecordsetTypeEnum.dbOpenDynaset)
                Dim strMessage As String = "", dblStopBilling As Integer = 0, intCount As Integer = 0
                intCount = 0
                If Rs4i.RecordCount > 0 Then
                    If Not IsDBNull(Rs4i.Fields("specialRemarks").Value) Then
                        If Rs4i.Fields("specialRemarks").Value <> "" Then
                            strMessage = Rs4i.Fields("specialRemarks").Value.ToString().Trim()
                        Else
                            strMessage = ""
                        End If
                    Else
                        strMessage = ""
                    End If
                    If Not IsDBNull(Rs4i.Fields("stopbilling").Value) Then
                        dblStopBilling = Rs4i.Fields("stopbilling").Value
                    Else
                        dblStopBilling = 0
                    End If
                End If
                If strMessage <> "" Then
                    MsgBox(strMessage)
                End If
                If dblStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Return False
                End If
                'Code for Showing Special Remarks stored in Group Master
                If GetParameterDataTable("tdiststock", False, 0) = 1 Then
                    StrQ1 = "select stock.* from stock where (pno1=" & CStr(NoR.ToString().Trim()) & ")"
                    Rs5 = pms.Db.OpenRecordset(StrQ1, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 2 Then
                    StrQ2 = "select stock.* from stock where pno1=" & CStr(NoR.ToString().Trim()) & " and quantity > 0"
                    Rs5 = pms.Db.OpenRecordset(StrQ2, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 3 Then
                    StrQC = "select stock.* from stock where (pno1=" & CStr(NoR.ToString().Trim()) & ")order by entdate asc"
                    Rs5 = pms.Db.OpenRecordset(StrQC, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 4 Then
                    StrQD = "select stock.* from stock where pno1=" & CStr(NoR.ToString().Trim()) & " and quantity > 0 order by entdate asc"
                    Rs5 = pms.Db.OpenRecordset(StrQD, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 5 Then
                    StrQE = "select stock.* from stock where (pno1=" & CStr(NoR.ToString().Trim()) & ")order by entdate desc"
                    Rs5 = pms.Db.OpenRecordset(StrQE, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 6 Then
                    StrQF = "select stock.* from stock where pno1=" & CStr(NoR.ToString().Trim()) & " and quantity > 0 order by entdate desc"
                    Rs5 = pms.Db.OpenRecordset(StrQF, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 7 Then
                    StrQG = "select stock.* from stock where (pno1=" & CStr(NoR.ToString().Trim()) & ")order by expdate asc"
                    Rs5 = pms.Db.OpenRecordset(StrQG, RecordsetTypeEnum.dbOpenDynaset)
                ElseIf GetParameterDataTable("tdiststock", False, 0) = 8 Then
                    StrQH = "select stock.* from stock where pno1=" & CStr(NoR.ToString().Trim()) & " and quantity > 0 order by expdate asc"
                    Rs5 = pms.Db.OpenRecordset(StrQH, RecordsetTypeEnum.dbOpenDynaset)
                End If
                ' A DAO dynaset's RecordCount reflects only the rows visited so far, so it is only
                ' trusted as zero or non-zero. The exact count comes from walking the rows. Zero
                ' rows returns the focus to the product box and ends with False.
                If Rs5.RecordCount > 0 Then
                    Rs5.MoveFirst()
                    k = 0
                    Do While Rs5.EOF <> True
                        k = k + 1
                        Rs5.MoveNext()
                    Loop
                Else
                    TextPrd.Focus()
                    TextPrd.SelectAll()
                    Return False
                End If
                ' More than one batch opens the batch browser. Exactly one batch fills the form
                ' straight from the stock row.
                If k > 1 Then
                    Dis = ProductShowPno1PNameFindTxt(TextPrd, False)
                    ItemNo = Dis
                    If PrdBlockCheck(Val(ActiveControl.AccessibleDescription)) = True Then
                        Return False
                    End If
BtchP_Brw:
                    txtFalseFocus.Focus()
                    Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0
                    i19 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    ' Same reject-and-rebrowse loop, re-entering at BtchP_Brw.
                    If i19 = 2 Then Text13.Text = "" : GoTo BtchP_Brw
                    Call asSetSalePlan(Me)
                    If GetParameterDataTable("touthotinfo", False, 0) = True Then
                        Call TransferOutHotInformation(Me)
                    End If
                    If txtExcise.Visible = True Then
                        iscode = Val(TextPrd.AccessibleDescription)
                        excisetax = asGetPurchaseExcise(iscode, Text13.Text, Combo10.Text, Val(Text23.Text))
                        txtExcise.Text = CStr(excisetax)
                    End If
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                Else

                    ' Single-batch fill. The cursor is moved back to the first row, because
                    ' counting left it at EOF.
                    Rs5.MoveFirst()
                    If Not IsDBNull(Rs5.Fields("batchno").Value) Then
                        Text13.Text = Rs5.Fields("batchno").Value
                    Else
                        Text13.Text = ""
                    End If

                    If Not IsDBNull(Rs5.Fields("mrp").Value) Then
                        ' MRP is shown with two decimals, so 45.5 becomes "45.50". A null MRP
                        ' shows 0.
                        Text43.Text = Format(Val(Rs5.Fields("mrp").Value), "########0.00")
                    Else
                        Text43.Text = 0
                    End If

                    Dim vch1 As String = ""
                    ' The rate column is taken from Combo25 when it is filled, otherwise from the
                    ' party's billing setting. That column's value from the stock row becomes
                    ' Text8. Quantity in Text23 starts at 1.
                    If Trim(Combo25.Text) = "" Then
                        vch1 = PartyBillingOn(TextParty)
                    Else
                        vch1 = Combo25.Text
                    End If

                    Text8.Text = pms.DecimalUpto24Num(Rs5.Fields(vch1).Value)
                    Text23.Text = 1

                    Dis = ProductShowPno1PNameFindTxt(TextPrd, False)
                    ItemNo = Dis
                    i1 = 0
                    i1 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    ' Exit Function here returns False, because the function's value has not yet
                    ' been set to True.
                    If i1 = 2 Then Text13.Text = "" : Exit Function

                    ' When the tstoponmaster parameter is set and Text21 holds a value, that value
                    ' becomes the discount in Text32. It is also written to txtDiscCommon(4) when
                    ' multidiscount is on. Otherwise the discount comes from the discount master.
                    If GetParameterDataTable("tstoponmaster", False, 0) = True And Text21.Text.Trim.Length > 0 Then
                        Text32.Text = Format(Val(Text21.Text), "#####0.00")
                        If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                            txtDiscCommon(4).Text = Format(Val(Text21.Text), "#####0.00##")
                        End If
                    Else
                        dblStep26 = DiscountMasterDistribution(Me, "")
                    End If

                    ' The tax name comes from the retail tax lookup for this product. The
                    ' inclusive-rate recalculation then runs only when no sale plan is shown or
                    ' filled in.
                    Combo10.Text = FindRetailTaxTout(Me, Text5, Text5, Val(TextPrd.AccessibleDescription))

                    If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                        SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)
                    End If

                    ' BarCodeActive 4 or 6 stops in the quantity box for editing. Other settings
                    ' send Alt+Shift+O to the form through SendKeys, which acts on whatever
                    ' shortcut the form binds to that key.
                    If GetParameterDataTable("BarCodeActive", False, 0) = 4 Or GetParameterDataTable("BarCodeActive", False, 0) = 6 Then
                        Text23.Focus()
                    Else
                        System.Windows.Forms.SendKeys.Send("%+O")
                    End If
                End If
            ElseIf (ibarcode = 2) Then
                'Batch No & MRP
                strbarcode = TextPrd.Text.Trim
                ' Kind 2: the text after the last space is the product code, and the part before
                ' it is the match value. For "125.50 1234", strUPcCode is "1234". Below
                ' BarCodeActive 5, strMRP becomes the numeric text "125.5". From 5 up, the leading
                ' part is kept as upper-cased batch text, so "b12 1234" gives "B12".
                Sl_No = strbarcode.LastIndexOf(" ") + 1
                strUPcCode = strbarcode.Substring(Sl_No)
                If GetParameterDataTable("BarCodeActive", False, 0) < 5 Then
                    strMRP = Val(Mid(strbarcode, 1, Sl_No - 1))
                Else
                    strMRP = Mid(strbarcode, 1, Sl_No - 1).Trim.ToUpper
                End If

                'Code for Showing Special Remarks stored in Group Master
                strGetProductName = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(strUPcCode).ToString().Trim()
                ' Same remarks and stop-billing check, keyed by the numeric value of the trailing
                ' code taken as a product number.
                Rs4i = pms.Db.OpenRecordset(strGetProductName, RecordsetTypeEnum.dbOpenDynaset)
                Dim strMessage As String = "", dblStopBilling As Integer = 0, intCount As Integer = 0
                intCount = 0
                If Rs4i.RecordCount > 0 Then
                    If Not IsDBNull(Rs4i.Fields("specialRemarks").Value) Then
                        If Rs4i.Fields("specialRemarks").Value <> "" Then
                            strMessage = Rs4i.Fields("specialRemarks").Value.ToString().Trim()
                        Else
                            strMessage = ""
                        End If
                    Else
                        strMessage = ""
                    End If
                    If Not IsDBNull(Rs4i.Fields("stopbilling").Value) Then
                        dblStopBilling = Rs4i.Fields("stopbilling").Value
                    Else
                        dblStopBilling = 0
                    End If
                End If
                If strMessage <> "" Then
                    MsgBox(strMessage)
                End If
                If dblStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Return False
                End If
                'Code for Showing Special Remarks stored in Group Master
                If GetParameterDataTable("BarCodeActive", False, 0) = 5 Or GetParameterDataTable("BarCodeActive", False, 0) = 6 Then
                    StrP7 = " (stock.pno1=" & CStr(Val(strUPcCode)) & " and stock.batchno='" & Replace(strMRP, "'", "''") & "') or " & _
                    " (product.pno='" & Replace(strUPcCode.ToString().Trim(), "'", "''") & "' and stock.batchno='" & Replace(strMRP, "'", "''") & "')"
                Else
                    ' The MRP goes into the SQL unquoted, so text that is not numeric is rejected
                    ' before the query is built.
                    If Not IsNumeric(strMRP) Then
                        MsgBox("Invalid MRP and Product Code combination! Try again!", MsgBoxStyle.Information, "Invalid Input")
                        TextPrd.Focus()
                        TextPrd.SelectAll()
                        Return False
                    End If
                    StrP7 = " (stock.pno1=" & CStr(Val(strUPcCode)) & " and stock.mrp=" & strMRP.ToString().Trim() & ") or " & _
                    "(product.pno='" & Replace(strUPcCode.ToString().Trim(), "'", "''") & "' and stock.mrp=" & strMRP.ToString().Trim() & ")"
                End If
                ' The diststock parameter picks the stock rows by the same 1 to 8 pattern as
                ' tdiststock above: odd values take all rows, even values only rows with stock,
                ' and each pair has its own ordering. Here the rows are joined to product so that
                ' product.pno can be matched.
                If GetParameterDataTable("diststock", False, 0) = 1 Then
                    FstrStr = "select stock.*, product.pno from stock inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7
                ElseIf GetParameterDataTable("diststock", False, 0) = 2 Then
                    FstrStr = "select stock.*, product.pno from stock inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " and stock.quantity>0 "
                ElseIf GetParameterDataTable("diststock", False, 0) = 3 Then
                    FstrStr = "select stock.*,product.pno from stock inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " order by stock.entdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 4 Then
                    FstrStr = "select stock.*,product.pno from stock inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " and stock.quantity>0 order by stock.entdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 5 Then
                    FstrStr = "select stock.*,product.pno from stock inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " order by stock.entdate desc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 6 Then
                    FstrStr = "select stock.*,product.pno from stock  inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " and stock.quantity>0  order by stock.entdate desc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 7 Then
                    FstrStr = "select stock.*,product.pno from stock  inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " order by stock.expdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 8 Then
                    FstrStr = "select stock.*,product.pno from stock  inner join product on stock.pno1=product.pno1 " & _
                    "where " & StrP7 & " and stock.quantity>0 order by stock.expdate asc"
                End If
                Rs3 = pms.Db.OpenRecordset(FstrStr, RecordsetTypeEnum.dbOpenDynaset)
                ' Rows are counted by walking the recordset, then the cursor is moved back to the
                ' first row. No match refocuses the product box and returns False.
                V1 = 0
                Do While Rs3.EOF <> True
                    V1 = V1 + 1
                    Rs3.MoveNext()
                Loop
                Rs3.MoveFirst()
                If V1 = 0 Then
                    TextPrd.Focus()
                    TextPrd.SelectAll()
                    Return False
                End If
                ' Several matching batches go to the browser, exactly one fills the form directly,
                ' as in the single-code branch.
                If V1 > 1 Then
                    Dis = ProductShowPno1PNameFindTxt(TextPrd, False)
                    ItemNo = Dis
                    If PrdBlockCheck(Val(ActiveControl.AccessibleDescription)) = True Then
                        Return False
                    End If
BtchNoAndMRP:
                    txtFalseFocus.Focus()
                    Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0
                    Selection = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    ' Same reject-and-rebrowse loop, re-entering at BtchNoAndMRP.
                    If Selection = 2 Then Text13.Text = "" : GoTo BtchNoAndMRP
                    Call asSetSalePlan(Me)
                    If GetParameterDataTable("touthotinfo", False, 0) = True Then
                        Call TransferOutHotInformation(Me)
                    End If
                    If txtExcise.Visible = True Then
                        iscode = Val(TextPrd.AccessibleDescription)
                        excisetax = asGetPurchaseExcise(iscode, Text13.Text, Combo10.Text, Val(Text23.Text))
                        txtExcise.Text = CStr(excisetax)
                    End If
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                Else
                    Rs3.MoveFirst()
                    If Not IsDBNull(Rs3.Fields("batchno").Value) Then
                        Text13.Text = Rs3.Fields("batchno").Value
                    Else
                        Text13.Text = ""
                    End If

                    If Not IsDBNull(Rs3.Fields("mrp").Value) Then
                        Text43.Text = Format(Val(Rs3.Fields("mrp").Value), "########0.00")
                    Else
                        Text43.Text = 0
                    End If

                    Dim vch2 As String = ""
                    If Trim(Combo25.Text) = "" Then
                        vch2 = PartyBillingOn(TextParty)
                    Else
                        vch2 = Combo25.Text
                    End If
                    Text8.Text = pms.DecimalUpto24Num(Rs3.Fields(vch2).Value)
                    Text23.Text = 1

                    ' The product box is overwritten with the code alone, dropping the MRP or
                    ' batch part, before the product is resolved again with the True flag.
                    TextPrd.Text = strUPcCode

                    Dis = ProductShowPno1PNameFindTxt(TextPrd, True)
                    ItemNo = Dis
                    VACid = 0
                    VACid = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    ' A rejected batch here clears the batch number and ends with False instead of
                    ' reopening the browser.
                    If VACid = 2 Then Text13.Text = "" : Return False

                    If GetParameterDataTable("tstoponmaster", False, 0) = True And Text21.Text.Trim.Length > 0 Then
                        ' The four multi-discount boxes are cleared before the master discount is
                        ' applied. The "#####0.00##" format keeps between two and four decimals,
                        ' so 3 becomes "3.00" and 2.125 stays "2.125".
                        txtDiscCommon(4).Text = "" : txtDiscCommon(5).Text = "" : txtDiscCommon(6).Text = "" : txtDiscCommon(7).Text = ""
                        Text32.Text = Format(Val(Text21.Text), "#####0.00##")
                        If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                            txtDiscCommon(4).Text = Format(Val(Text21.Text), "#####0.00##")
                        End If
                    Else
                        dblStep26 = DiscountMasterDistribution(Me, "")
                    End If
                    ' With batch-wise tax plans on, the tax name comes from the stock row's
                    ' touttax, then saletax, then the retail tax lookup. When touttax is null,
                    ' TaxNameVat stays Nothing. VB compares Nothing as equal to "", so the saletax
                    ' step still runs.
                    If pms.BatchWiseTaxPlan = False Then
                        TaxNameVat = FindRetailTaxTout(Me, Text5, Text5, Val(TextPrd.AccessibleDescription))
                    Else
                        If Not IsDBNull(Rs3.Fields("touttax").Value) Then
                            If Rs3.Fields("touttax").Value.ToString() <> "" Then
                                TaxNameVat = Rs3.Fields("touttax").Value
                            Else
                                TaxNameVat = ""
                            End If
                        End If
                        If TaxNameVat = "" Then

                            If Not IsDBNull(Rs3.Fields("saletax").Value) Then
                                If Rs3.Fields("saletax").Value.ToString() <> "" Then
                                    TaxNameVat = Rs3.Fields("saletax").Value
                                Else
                                    TaxNameVat = ""
                                End If
                            Else
                                TaxNameVat = ""
                            End If
                        End If
                        If TaxNameVat = "" Then
                            TaxNameVat = FindRetailTaxTout(Me, Text5, Text5, Val(TextPrd.AccessibleDescription))

                        End If
                    End If
                    Combo10.Text = TaxNameVat

                    ' Same rate recalculation and focus rules as the single-code branch.
                    If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                        SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)
                    End If

                    If GetParameterDataTable("BarCodeActive", False, 0) = 4 Or GetParameterDataTable("BarCodeActive", False, 0) = 6 Then
                        Text23.Focus()
                    Else
                        System.Windows.Forms.SendKeys.Send("%+O")
                    End If
                End If

            End If
        End If
        ' Reached by every path that did not return early, including keys other than Enter, so all
        ' of these report True.
        asWorkFormBarCodeTOUT = True
        ' The locals are reset one by one before returning. This drops the recordset references
        ' held in Rs3, Rs4i and Rs5, and does not change the value already stored in the function
        ' name.
        Sl_No = Nothing
        FstrStr = Nothing
        Dis = Nothing
        StrZeroD = Nothing
        ItemNo = Nothing
        k = Nothing
        Rs5 = Nothing
        StrQ1 = Nothing
        StrQ2 = Nothing
        Rs3 = Nothing
        StrQ3 = Nothing
        StrQ4 = Nothing
        StrP7 = Nothing
        V1 = Nothing
        StrQ7 = Nothing
        i1 = Nothing
        StrQ8 = Nothing
        StrQA = Nothing
        StrQB = Nothing
        StrQC = Nothing
        StrQD = Nothing
        StrQE = Nothing
        StrQF = Nothing
        StrQG = Nothing
        StrQH = Nothing
        StrQI = Nothing
        StrQJ = Nothing
        Sle = Nothing
        strScanCode = Nothing
        strGetProductName = Nothing
        strUPcCode = Nothing
        Rs4 = Nothing
        New_Focus = Nothing
        dblStep26 = Nothing
        i26 = Nothing
        k26 = Nothing
        VACid = Nothing
        rst = Nothing
        Rs4i = Nothing
        strMRP = Nothing
        dblQty = Nothing
        mrr = Nothing
        mrp = Nothing
        tout = Nothing
        i19 = Nothing
        price = Nothing
        NoR = Nothing
        _Err = Nothing
        dockey = Nothing
        StrQQ = Nothing
        strBarcodeString = Nothing
        dxx = Nothing
        objSalePlanCode = Nothing
        excisetax = Nothing
        iscode = Nothing
        exciseVal = Nothing
        Salepoint = Nothing
        dptvalue = Nothing
        Rs4k = Nothing
        pnocall = Nothing
        TaxNameVat = Nothing
        strRecord5 = Nothing
        ibarcode = Nothing
        strbarcode = Nothing
        Return asWorkFormBarCodeTOUT
    End Function

End Class
