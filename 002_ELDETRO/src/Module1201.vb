' Fills the rate boxes of a transfer-in form, passed as a late-bound Object, from the product's
' rows in the stock table, using the shared pms database. Both rate routines take the product key
' from TextPrd.AccessibleDescription. MrpToOtherRateTransferIn rescales each stored rate to the
' MRP typed in Text23. MrpToOtherRateTransferInFirst takes the MRP from the newest stock row
' instead. P_CompAdd resets the form's cash or credit box from a stored parameter. Every routine
' uses On Error Resume Next, so a failing statement is skipped and the next one runs.
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module1201
    Public pmsessgballTransferin As New pmsEssGbNetAll
    Public dmTinDisFormat, dmTinDisDecimal As Integer
    Public curIndexTin As Integer
    Public multiDiscountTIN As Integer
    ''' <summary>
    ''' Each rate keeps the stock row's ratio of rate to MRP, applied to the MRP typed on the form.
    ''' </summary>
    Public Sub MrpToOtherRateTransferIn(ByRef frmTIN As Object)
        On Error Resume Next

        Dim RsTemp As Recordset
        Dim Prtmp As String = String.Empty
        ' The index is set first because the later Seek on AccessKey searches by it.
        pms.Mytable8.Index = "product1"
        Dim prate, trate, srate, irate, lastrate As Double
        Dim lextmrp As Double
        prate = 0
        trate = 0
        srate = 0
        irate = 0
        lastrate = 0
        Prtmp = frmTIN.TextPrd.Text.ToString.Trim
        If Prtmp = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        ' Val gives 0 for an empty or non-numeric description, so the query then looks for pno1 =
        ' 0.
        Dim AccessKey As Integer = Val(frmTIN.TextPrd.AccessibleDescription)
        lextmrp = Val(frmTIN.Text23.Text)

        If lextmrp <= 0 Then
            MsgBox("Please First Enter The MRP")
            frmTIN.Text23.Focus()
            Exit Sub
        End If

        ' Rows come newest pno2 first, and each rate is taken only once, so the first row in this
        ' order with a positive value wins.
        RsTemp = pms.Db.OpenRecordset("select stock.*  from stock where pno1 = " & AccessKey.ToString.Trim & " order by pno2 desc", RecordsetTypeEnum.dbOpenDynaset)
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
        End If
        Do Until RsTemp.EOF
            ' Rows with an MRP of zero or less are skipped, which also keeps the divisions below
            ' from dividing by zero.
            If RsTemp.Fields("mrp").Value > 0 Then

                ' Example: purchaserate 80 on a row with MRP 100 and an entered MRP of 120 gives
                ' 80 * 120 / 100 = 96.
                If RsTemp.Fields("purchaserate").Value > 0 And prate = 0 Then
                    prate = (RsTemp.Fields("purchaserate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If
                If RsTemp.Fields("traderate").Value > 0 And trate = 0 Then
                    trate = (RsTemp.Fields("traderate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If
                If RsTemp.Fields("salerate").Value > 0 And srate = 0 Then
                    srate = (RsTemp.Fields("salerate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If
                If RsTemp.Fields("instrate").Value > 0 And irate = 0 Then
                    irate = (RsTemp.Fields("instrate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If

            End If
            RsTemp.MoveNext()
        Loop
        pms.Mytable8.Seek("=", AccessKey)
        ' When no stock row gave a positive rate, the product master row found by Seek supplies
        ' the unscaled rate.
        If prate > 0 Then
            frmTIN.Text8.Text = pms.DecimalUpto24Num(prate)
        Else
            frmTIN.Text8.Text = pms.DecimalUpto24Num(pms.Mytable8.Fields("purchaserate").Value)
        End If
        If trate > 0 Then
            frmTIN.Text4.Text = pms.DecimalUpto24Num(trate)
        Else
            frmTIN.Text4.Text = pms.DecimalUpto24Num(pms.Mytable8.Fields("traderate").Value)
        End If
        If srate > 0 Then
            frmTIN.Text18.Text = pms.DecimalUpto24Num(srate)
        Else
            frmTIN.Text18.Text = pms.DecimalUpto24Num(pms.Mytable8.Fields("salerate").Value)
        End If

        If irate > 0 Then
            frmTIN.Text16.Text = pms.DecimalUpto24Num(irate)
        Else
            frmTIN.Text16.Text = pms.DecimalUpto24Num(pms.Mytable8.Fields("instrate").Value)
        End If

        RsTemp = Nothing
        Prtmp = Nothing
        prate = 0
        trate = 0
        srate = 0
        irate = 0
        lastrate = 0
        AccessKey = 0
        lextmrp = 0
    End Sub
    ''' <summary>
    ''' The MRP is taken from the stock table, not the form, and every rate is scaled against it.
    ''' </summary>
    Public Sub MrpToOtherRateTransferInFirst(ByRef frmTIN As Object)
        On Error Resume Next

        Dim CSetRate As Double
        Dim Prtmp As String = String.Empty

        Dim prate, trate, srate, irate, lastrate As Double
        Dim lextmrp As Double
        prate = 0
        trate = 0
        srate = 0
        irate = 0
        lastrate = 0
        Prtmp = frmTIN.TextPrd.Text
        If Prtmp = "" Then
            Exit Sub
        End If
        Dim AccessKey As Integer = Val(frmTIN.TextPrd.AccessibleDescription)
        ' Rows are ordered by entdate descending, so "first" means the most recent entry.
        Dim RsTemp As Recordset = pms.Db.OpenRecordset("select stock.instrate, stock.salerate,stock.traderate,stock.excise,stock.ActualRate,stock.mrp,stock.purchaserate  from stock where pno1 = " & AccessKey.ToString.Trim & " order by entdate desc", RecordsetTypeEnum.dbOpenDynaset)

        ' This loop leaves the cursor on the newest row with a positive MRP. The second loop
        ' resumes there, so the skipped rows are not revisited. With no rows, EOF is already true
        ' and all rates stay 0.
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            Do Until RsTemp.EOF
                If RsTemp.Fields("mrp").Value > 0 Then
                    lextmrp = RsTemp.Fields("mrp").Value
                    Exit Do
                End If
                RsTemp.MoveNext()
            Loop
        End If
        Do Until RsTemp.EOF
            If RsTemp.Fields("mrp").Value > 0 Then

                If RsTemp.Fields("purchaserate").Value > 0 And prate = 0 Then

                    ' A positive ActualRate is used as the purchase cost. Otherwise purchaserate
                    ' plus excise is used, for example 50 + 5 = 55. On the row that supplied
                    ' lextmrp, the ratio is 1, so the cost passes through unchanged.
                    If RsTemp.Fields("ActualRate").Value > 0 Then
                        CSetRate = RsTemp.Fields("actualrate").Value
                    Else
                        CSetRate = RsTemp.Fields("purchaserate").Value + RsTemp.Fields("excise").Value
                    End If

                    prate = (CSetRate * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If
                If RsTemp.Fields("traderate").Value > 0 And trate = 0 Then
                    trate = (RsTemp.Fields("traderate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If
                If RsTemp.Fields("salerate").Value > 0 And srate = 0 Then
                    srate = (RsTemp.Fields("salerate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If

                If RsTemp.Fields("instrate").Value > 0 And irate = 0 Then
                    irate = (RsTemp.Fields("instrate").Value * (lextmrp)) / RsTemp.Fields("mrp").Value
                End If

            End If
            RsTemp.MoveNext()
        Loop

        ' There is no fallback to the product master here. A rate with no qualifying row is
        ' written as 0.
        frmTIN.Text23.Text = Format(lextmrp, "########0.00")
        frmTIN.Text8.Text = pms.DecimalUpto24Num(prate)
        frmTIN.Text4.Text = pms.DecimalUpto24Num(trate)
        frmTIN.Text18.Text = pms.DecimalUpto24Num(srate)
        frmTIN.Text16.Text = pms.DecimalUpto24Num(irate)

        CSetRate = Nothing
        Prtmp = Nothing
        prate = 0
        trate = 0
        srate = 0
        irate = 0
        lastrate = 0
        AccessKey = 0
        lextmrp = 0
        RsTemp = Nothing
    End Sub
    ''' <summary>
    ''' Text45, Text47 and Text48 are blanked first, so they stay empty if no parameter row is
    ''' found.
    ''' </summary>
    Public Sub P_CompAdd(ByVal frmTIN As Object)
        On Error Resume Next
        frmTIN.Text45.Text = ""
        frmTIN.Text47.Text = ""
        frmTIN.Text48.text = ""
        Dim tnk As Integer
        Dim lDrReader3 As DataRow() = Nothing
        lDrReader3 = KbModCommonForAll.GetParameter2DataTable("FieldName1 = 'DEFAULTCASHCREDITTIN'", False, 0, False)
        If lDrReader3.Length > 0 Then
            ' The text is converted to Integer. A value of 1 selects Cash and any other number
            ' selects Credit.
            tnk = lDrReader3(0)("FieldValue1").ToString()
            If tnk = 1 Then
                frmTIN.Text48.Text = "Cash"
            Else
                frmTIN.Text48.Text = "Credit"
            End If
        End If
    End Sub
End Module
