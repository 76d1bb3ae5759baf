' Fills a form's hot-information panel with figures for the selected product and batch. One
' routine shows the sale margin against the stock net rate. The other shows the latest scheme,
' meaning the billed plus free offer, along with purchase-rate figures. Both take the product
' number from TextPrd.AccessibleDescription and the batch from Text13, query DAO recordsets
' through Db, and show each label pair only when GetParameterDataTable returns True for its
' setting key. Both run under On Error Resume Next, so a statement that fails is skipped and the
' label it would have set keeps its previous text.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Module Module333

    Public Sub HotInformationProfit_SP(ByRef myform As Object)


        ' Any error is skipped, for example reading Fields when no stock row matches or converting
        ' a non-numeric Text16, and execution continues with the next statement.
        On Error Resume Next

        Dim dnetrate, uprate As Double
        Dim pcode As Integer
        Dim batchcode, fieldn As String

        Dim RsPurc As Microsoft.Office.Interop.Access.Dao.Recordset
        batchcode = String.Empty : fieldn = String.Empty

        ' Every margin figure depends on the "hotinfo" setting; when it is off, nothing on the
        ' form changes.
        If GetParameterDataTable("hotinfo", False, 0) = True Then

            fieldn = myform.TextPrd.Text
            ' An empty product name means no product is selected, so there is nothing to look up.
            If fieldn = "" Then
                Exit Sub
            End If
            ' The product number is kept in AccessibleDescription and not in the visible text; Val
            ' gives 0 when it is not numeric.
            pcode = Val(myform.TextPrd.AccessibleDescription)
            batchcode = myform.Text13.Text.ToString.Trim
            ' The batch is quoted with its apostrophes doubled so it stays one SQL literal; pcode
            ' is numeric and goes in unquoted.
            RsPurc = Db.OpenRecordset("select stock.netrate from stock where (pno1=" & pcode.ToString.Trim & " and batchno='" & batchcode.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Rounds the sale rate from Text16 to two decimals through Format and back to a
            ' number, so 12.3456 becomes 12.35.
            uprate = myform.Text16.Text : dnetrate = Format(uprate, "########0.00") : dnetrate = Val(dnetrate)

            If GetParameterDataTable("vvimargininper", False, 0) = True Then
                myform.Label24.Visible = True
                myform.Label21.Visible = True
                ' Margin as a percent of the purchase net rate: a sale of 120 against a net rate
                ' of 100 gives (120-100)/100*100 = 20.00.
                myform.Label21.Text = Format((((dnetrate - RsPurc.Fields("netrate").Value) / RsPurc.Fields("netrate").Value) * 100), "########0.00")
            End If

            If GetParameterDataTable("vvimarginamount", False, 0) = True Then
                myform.Label26.Visible = True
                myform.Label25.Visible = True
                ' Absolute margin per unit: 120 - 100 gives 20.00.
                myform.Label25.Text = Format(dnetrate - RsPurc.Fields("netrate").Value, "########0.00")
            End If
            If GetParameterDataTable("vvisalenet", False, 0) = True Then
                myform.Label72.Visible = True
                myform.Label73.Visible = True
                myform.Label73.Text = Format(dnetrate, "########0.00")
            End If
        End If

    End Sub
    Public Sub DistributionHotInformation_SP(ByRef myform As Object)
        On Error Resume Next
        Dim dSaletaxrecstate As Double
        Dim rsstock As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim prdscheme As String
        Dim n1, n2 As Double
        Dim cd, d As Integer
        Dim ibilled, ifree As Integer
        Dim pdate As Date
        Dim rspdetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim flgopen As Integer
        Dim snot As String
        Dim rstdate As Date
        Dim rstpurd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim snot1 As String
        Dim flgopen4 As Integer
        Dim rstout, rspPurd, rSRec As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim fname60 As String
        Dim appno, apno As Integer
        Dim iLoc As Integer
        Dim partycode As String
        Dim fieldn1 As String
        prdscheme = String.Empty : snot1 = String.Empty : snot = String.Empty : fname60 = String.Empty : partycode = String.Empty

        ' Shows the panel frame, but keeps asFrameF2 in front when it is already visible.
        myform.Frame2.Visible = True
        myform.Frame2.BringToFront()
        If myform.asFrameF2.Visible = True Then myform.asFrameF2.BringToFront()
        Mytable2.Index = "stock1"
        Mytable3.Index = "party1"
        fieldn1 = String.Empty


        partycode = myform.TextParty.Text
        apno = 0
        If partycode = "" Then
        Else
            ' The party number follows the last space in the party text, so "ABC TRADERS 15" gives
            ' "15" and then 15; text with no space is read whole, since LastIndexOf returns -1 and
            ' iLoc becomes 0.
            iLoc = partycode.LastIndexOf(" ") + 1
            apno = Val(partycode.Substring(iLoc))
        End If
        ' partycode is reused here to hold the product name, and an empty name ends the routine.
        partycode = myform.TextPrd.Text
        If partycode = "" Then
            Exit Sub
        End If
        appno = Val(myform.TextPrd.AccessibleDescription)
        fname60 = partycode.Trim
        fieldn1 = myform.Text13.Text.ToString.Trim

        ' Opening-stock scheme, used only when the batch has neither purchase rows nor transfer-in
        ' rows.
        rspPurd = Db.OpenRecordset("select prodstockopening.scheme from prodstockopening where (pno1=" & appno.ToString.Trim & " and batchno='" & fieldn1.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' Purchase and transfer-in detail rows are sorted by sno, so MoveLast lands on the row
        ' that comes last in that order.
        rstout = Db.OpenRecordset("select sno,scheme,qtyfree,qtybilled from purchasedetail where (pno1=" & appno.ToString.Trim & " and batchno='" & fieldn1.Trim.Replace("'", "''") & "') order by sno", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        rSRec = Db.OpenRecordset("select sno,scheme,qtyfree,qtybilled from transferindetail where (pno1=" & appno.ToString.Trim & " and batchno='" & fieldn1.Trim.Replace("'", "''") & "') order by sno", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        flgopen4 = 0
        ' flgopen4 = 1 records that the batch has no purchase rows; flgopen does the same for
        ' transfer-in rows.
        If rstout.RecordCount > 0 Then
            rstout.MoveLast()
            snot = rstout.Fields("sno").Value
            rstpurd = Db.OpenRecordset("select purchase.sdate as pdate from purchase where sno = '" & snot.ToString.Trim.Replace("'", "''") & "' ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rstpurd.Fields("pdate").Value) Then
                pdate = rstpurd.Fields("pdate").Value
            End If
        Else
            flgopen4 = 1
        End If
        flgopen = 0
        If rSRec.RecordCount > 0 Then
            rSRec.MoveLast()
            snot1 = rSRec.Fields("sno").Value
            rspdetail = Db.OpenRecordset("select transferin.sdate as tdate from transferin where sno = '" & snot1.ToString.Trim.Replace("'", "''") & "' ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rspdetail.Fields("tDate").Value) Then
                rstdate = rspdetail.Fields("tDate").Value
            End If
        Else
            flgopen = 1
        End If
        ' An unset Date holds its default minimum value, so a batch with no transfer-in takes the
        ' purchase branch. A tie, including the case with neither source, also goes to purchase.
        If pdate >= rstdate Then
            If rstout.RecordCount > 0 Then
                rstout.MoveLast()
                ' A scheme stored as text wins; otherwise a scheme is built from the billed and
                ' free quantities, but only when some quantity is free.
                If Len(rstout.Fields("scheme").Value) > 0 Then
                    prdscheme = rstout.Fields("scheme").Value
                Else
                    If rstout.Fields("qtyfree").Value > 0 Then
                        ibilled = Int(rstout.Fields("qtybilled").Value)
                        ifree = Int(rstout.Fields("qtyfree").Value)
                        ' cd, the smaller quantity, is the largest common divisor worth trying.
                        If ibilled < ifree Then
                            cd = ibilled
                        Else
                            cd = ifree
                        End If
                        ' When billed is an exact multiple of free, the ratio reduces directly, so
                        ' 10 billed and 2 free give 5+1.
                        If ibilled Mod ifree = 0 Then
                            ibilled = ibilled / ifree
                            ifree = 1
                        End If
                        n1 = ibilled
                        n2 = ifree
                        d = 2
                        ' Tries each divisor d from 2 to cd once and divides both numbers by it
                        ' when it fits both. For example, 6 billed and 9 free give 2+3 after d =
                        ' 3.
                        Do While d <= cd
                            If (n1 Mod d = 0) And (n2 Mod d = 0) Then
                                n1 = n1 / d
                                n2 = n2 / d
                                d = d + 1
                            Else
                                d = d + 1
                            End If
                        Loop
                        prdscheme = Val(n1).ToString.Trim + "+" + Val(n2).ToString.Trim
                    End If
                End If
            End If
        Else
            ' Same derivation as the purchase branch, applied to the latest transfer-in row.
            If rSRec.RecordCount > 0 Then
                rSRec.MoveLast()
                If Len(rSRec.Fields("scheme").Value) > 0 Then
                    prdscheme = rSRec.Fields("scheme").Value
                Else
                    If rSRec.Fields("qtyfree").Value > 0 Then
                        ibilled = Int(rSRec.Fields("qtybilled").Value)
                        ifree = Int(rSRec.Fields("qtyfree").Value)
                        If ibilled < ifree Then
                            cd = ibilled
                        Else
                            cd = ifree
                        End If
                        If ibilled Mod ifree = 0 Then
                            ibilled = ibilled / ifree
                            ifree = 1
                        End If
                        n1 = ibilled
                        n2 = ifree
                        d = 2
                        Do While d <= cd
                            If (n1 Mod d = 0) And (n2 Mod d = 0) Then
                                n1 = n1 / d
                                n2 = n2 / d
                                d = d + 1
                            Else
                                d = d + 1
                            End If
                        Loop
                        prdscheme = n1.ToString.Trim + "+" + n2.ToString.Trim
                    End If
                End If
            End If
        End If
        ' Only when both sources are empty does the opening-stock scheme replace the result; a
        ' null scheme or a missing row leaves it blank.
        If flgopen4 = 1 And flgopen = 1 Then
            If Not rspPurd Is Nothing Then
                If rspPurd.RecordCount > 0 Then
                    If Not IsDBNull(rspPurd.Fields("scheme").Value) Then
                        prdscheme = rspPurd.Fields("scheme").Value
                    Else
                        prdscheme = ""
                    End If
                Else
                    prdscheme = ""
                End If
            Else
                prdscheme = ""
            End If
        Else
        End If
        If GetParameterDataTable("vvischeme", False, 0) = True Then
            myform.Label16.Visible = True
            myform.Label17.Visible = True
            myform.Label17.Text = prdscheme.Trim
        End If

        ' Current stock rates for the batch feed the purchase figures below.
        rsstock = Db.OpenRecordset("select netrate,PrateWExcise,purchaserate,excise,discount,salerate from stock where (pno1=" & appno.ToString.Trim & " and batchno='" & fieldn1.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If GetParameterDataTable("vvipurchasenet", False, 0) = True Then
            myform.Label7.Visible = True
            myform.Label13.Visible = True
            If rsstock.RecordCount > 0 Then
                myform.Label13.Text = DecimalUpto24Num(Val(rsstock.Fields("netrate").Value.ToString))
            End If
        End If

        If GetParameterDataTable("vvipurchaserate", False, 0) = True Then
            myform.Label14.Visible = True
            myform.Label15.Visible = True
            If rsstock.RecordCount > 0 Then
                ' A positive rate stored with excise is shown as it is; otherwise purchaserate and
                ' excise are added, so 90 + 10 shows 100.
                If rsstock.Fields("PrateWExcise").Value > 0 Then
                    myform.Label15.Text = DecimalUpto24Num(Val(rsstock.Fields("PrateWExcise").Value.ToString))
                Else
                    Dim dtemp As Double = 0
                    dtemp = Val(rsstock.Fields("purchaserate").Value.ToString) + Val(rsstock.Fields("excise").Value.ToString)
                    myform.Label15.Text = DecimalUpto24Num(dtemp)
                End If
            End If
        End If
        If GetParameterDataTable("vvipurchasediscount", False, 0) = True Then
            myform.Label20.Visible = True
            myform.Label18.Visible = True
            ' Checks that rsstock is set and holds a row before reading the discount.
            If rsstock Is Nothing = False Then
                If rsstock.RecordCount > 0 Then
                    myform.Label18.Text = DecimalUpto24Num(rsstock.Fields("discount").Value)
                End If
            End If
        End If

        If GetParameterDataTable("vvidiffsaletopurchase", False, 0) = True Then
            myform.Label61.Visible = True
            myform.Label60.Visible = True
            dSaletaxrecstate = 0
            ' Markup of salerate over purchaserate plus excise: a sale rate of 125 against 90 + 10
            ' gives (125-100)/100*100 = 25.00. With no stock row, the statement fails and Label60
            ' keeps its previous text.
            dSaletaxrecstate = (Val(rsstock.Fields("salerate").Value.ToString) - (Val(rsstock.Fields("purchaserate").Value.ToString) + Val(rsstock.Fields("excise").Value.ToString))) / (Val(rsstock.Fields("purchaserate").Value.ToString) + Val(rsstock.Fields("excise").Value.ToString)) * 100
            myform.Label60.Text = Format(dSaletaxrecstate, "########0.00")
        End If
        ' Resets every local and drops the recordset references at the end of the routine.
        dSaletaxrecstate = Nothing : rsstock = Nothing : d = Nothing : n2 = Nothing : n1 = Nothing : cd = Nothing : ifree = Nothing : ibilled = Nothing
        prdscheme = Nothing : rstdate = Nothing : rspdetail = Nothing : snot1 = Nothing : flgopen = Nothing : pdate = Nothing : rstpurd = Nothing : snot = Nothing : flgopen4 = Nothing
        rSRec = Nothing : rspPurd = Nothing : fname60 = Nothing : iLoc = Nothing : apno = Nothing : partycode = Nothing
        rstout = Nothing : appno = Nothing : fieldn1 = Nothing


    End Sub

End Module
