' Holds shared purchase-entry settings and routines that work on a purchase form passed in as a
' late-bound Object, reading its text boxes and querying the DAO database in PMS.Db.
' MrpToOtherRatePur rescales purchase, trade, sale and indent rates in proportion to a new MRP,
' using stock history and falling back to the product master table. PurchaseCreditOutAdj and
' FreeCalPurchase open recordsets of unpaid debit rows and of date-valid schemes for the form's
' party or product. Every routine runs under On Error Resume Next, so a failed step is skipped
' rather than raised.
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module15000
    Public changeBatch As Integer = 0
    Public purMultiDisOnOff As Boolean  'purchase Multiple Discount
    Public dmPurDisFormat As Integer
    Public dmPurDisDecimal As Integer
    Private purEditSnapshotGridValues() As String
    Private purEditSnapshotRowIndex As String = String.Empty
    Private purEditSnapshotInputKey As String = String.Empty
    Private purEditSnapshotHeaderFreight As String = String.Empty
    Private dmStkObj As DM_STOCKDETAIL_PUR
    Public multiDiscountPUR As Integer

    Private PopupMenuFrm1 As PopupMenuFrm1
    Public curIndex As String = String.Empty

    Public Sub PurchaseCreditOutAdj(ByVal frmpur As Object)
        On Error Resume Next
        Dim Recsch As Recordset

        Dim Lbxpcode As Integer
        ' Val turns a blank or non-numeric code into 0, which then matches no real party.
        Lbxpcode = Val(frmpur.Text51.Text)

        ' Selects only debit rows not fully paid (paid below gross) for this party code, in credit
        ' number order.
        Recsch = PMS.Db.OpenRecordset("select debit.creditno from debit where paid < gross and pcode =" & Lbxpcode.ToString.Trim & " order by creditno", RecordsetTypeEnum.dbOpenDynaset)
        If Recsch.RecordCount > 0 Then Recsch.MoveFirst()

    End Sub

    Public Sub MrpToOtherRatePur(ByVal frmpur As Object)
        On Error Resume Next
        Dim rsPiTemp As Recordset
        Dim mCode As String = String.Empty
        ' The index must be set before the Seek further down, which looks the product up by its
        ' code through this index.
        mytable8.Index = "product1"
        Dim newPurchaseRate As Double = 0
        Dim newTradeRate As Double = 0
        Dim newWholeSaleRate As Double = 0
        Dim newSaleRate As Double = 0
        Dim newIndent As Double = 0
        mCode = frmpur.TextPrd.Text
        If mCode = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        Dim lbxLcode As Integer = Val(frmpur.TextPrd.AccessibleDescription)
        Dim mrp As Double = Val(frmpur.Text23.Text)
        ' Execution continues after the message; a zero or negative MRP yields no positive scaled
        ' rate, so the master rates are used below.
        If mrp <= 0 Then
            MsgBox("Please Check The MRP")
        End If
        ' Newest stock rows come first (pno2 descending), and each rate keeps the first positive
        ' value found, so the latest usable entry wins.
        rsPiTemp = PMS.Db.OpenRecordset("select mrp,ActualRate,purchaserate,traderate,salerate,instrate  from stock where pno1 = " & lbxLcode & " order by pno2 desc", RecordsetTypeEnum.dbOpenDynaset)
        If rsPiTemp.RecordCount > 0 Then rsPiTemp.MoveFirst()
        While Not rsPiTemp.EOF
            If rsPiTemp.Fields("mrp").Value > 0 Then
                ' Rate styles 2 and 3 prefer the stored ActualRate when it is positive; for
                ' example, an old MRP of 100 with ActualRate 80 and a new MRP of 120 gives 80 ×
                ' 120 / 100 = 96.
                If KbModCommonForAll.GetParameterDataTable("PurRateStyle", False, 0) = 2 Or KbModCommonForAll.GetParameterDataTable("PurRateStyle", False, 0) = 3 Then 'R2R Master Rate Type Condition Added which is change In Parameter
                    If rsPiTemp.Fields("ActualRate").Value > 0 Then 'R2R me snapshot Actual Rate
                        If rsPiTemp.Fields("purchaserate").Value > 0 And newPurchaseRate = 0 Then
                            newPurchaseRate = (rsPiTemp.Fields("ActualRate").Value * mrp) / rsPiTemp.Fields("mrp").Value
                        End If
                    Else
                        If rsPiTemp.Fields("purchaserate").Value > 0 And newPurchaseRate = 0 Then
                            newPurchaseRate = (rsPiTemp.Fields("purchaserate").Value * mrp) / rsPiTemp.Fields("mrp").Value
                        End If
                    End If
                Else
                    If rsPiTemp.Fields("purchaserate").Value > 0 And newPurchaseRate = 0 Then
                        newPurchaseRate = (rsPiTemp.Fields("purchaserate").Value * mrp) / rsPiTemp.Fields("mrp").Value
                    End If
                End If

                If rsPiTemp.Fields("traderate").Value > 0 And newTradeRate = 0 Then
                    newTradeRate = (rsPiTemp.Fields("traderate").Value * mrp) / rsPiTemp.Fields("mrp").Value
                End If

                If rsPiTemp.Fields("salerate").Value > 0 And newWholeSaleRate = 0 Then
                    newWholeSaleRate = (rsPiTemp.Fields("salerate").Value * mrp) / rsPiTemp.Fields("mrp").Value
                End If

                If rsPiTemp.Fields("instrate").Value > 0 And newIndent = 0 Then
                    newIndent = (rsPiTemp.Fields("instrate").Value * mrp) / rsPiTemp.Fields("mrp").Value
                End If
            End If
            rsPiTemp.MoveNext()
        End While

        mytable8.Seek("=", lbxLcode)
        ' A scaled rate replaces the field only when one was found and the form already shows a
        ' positive rate; otherwise the master table's rate is written.
        If newPurchaseRate > 0 And Val(frmpur.Text8.Text) > 0 Then
            frmpur.Text8.Text = DecimalUpto24Num(newPurchaseRate)
        Else
            frmpur.Text8.Text = DecimalUpto24Num(mytable8.Fields("purchaserate").Value)
        End If

        If newTradeRate > 0 And Val(frmpur.Text4.Text) > 0 Then
            frmpur.Text4.Text = DecimalUpto24Num(newTradeRate)
        Else
            frmpur.Text4.Text = DecimalUpto24(mytable8.Fields("traderate").Value)
        End If

        If newWholeSaleRate > 0 And Val(frmpur.Text18.Text) > 0 Then
            frmpur.Text18.Text = DecimalUpto24Num(newWholeSaleRate)
        Else
            frmpur.Text18.Text = DecimalUpto24Num(mytable8.Fields("salerate").Value)
        End If

        If newIndent > 0 And Val(frmpur.Text16.Text) > 0 Then
            frmpur.Text16.Text = DecimalUpto24Num(newIndent)
        Else
            frmpur.Text16.Text = DecimalUpto24Num(mytable8.Fields("instrate").Value)
        End If
    End Sub

    Public Function FreeCalPurchase(ByVal frmpur As Object)
        On Error Resume Next
        Dim obj As Object
        Dim txtTemp = frmpur.TextPrd.Text
        ' With no product entered, obj is returned still holding Nothing.
        If txtTemp = "" Then
            Return obj
        End If
        Dim ProductNo As Integer = Val(frmpur.TextPrd.AccessibleDescription)

        ' The date text is read as dd/mm/yyyy: characters 4–5 (month), 1–2 (day) and 7–10 (year)
        ' are reordered into the month-first #…# literal Access expects.
        Dim DateToday As Date = frmpur.Text6.Text
        Dim Rss As Recordset = Nothing
        ' Matches schemes whose range holds the date, or whose open end (null from or null to)
        ' still covers it, for this product, highest orderby first.
        Rss = PMS.Db.OpenRecordset("select scheme.* from scheme where ((#" & Mid(DateToday, 4, 2) & "-" & Mid(DateToday, 1, 2) & "-" & Mid(DateToday, 7, 4) & "# between from and to) or (#" & Mid(DateToday, 4, 2) & "-" & Mid(DateToday, 1, 2) & "-" & Mid(DateToday, 7, 4) & "# <= to and from=null) or (#" & Mid(DateToday, 4, 2) & "-" & Mid(DateToday, 1, 2) & "-" & Mid(DateToday, 7, 4) & "# >= from and to=null)) and pnoon=" & LTrim(RTrim(ProductNo)) & " order by orderby desc ", RecordsetTypeEnum.dbOpenDynaset)

        Return obj
    End Function

End Module
