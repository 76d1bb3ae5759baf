' Looks up replacement-in and replacement-out records and stock batches, and fills the fields of
' the SK_FrmReplaceInOut form passed in from the shared connection pms.G_Con. It also works out
' net amounts and round-off from values already on that form. The lookup routines fill fields such
' as gross, fixed quantity and rates, and the two gross routines then compute totals from fields
' like those. The stock selection routine opens a multi-column picker placed beside a control,
' fills its grid from caller SQL and writes the chosen value back into that control. Each
' procedure runs under On Error Resume Next, so a failed query or conversion moves on to the next
' statement and leaves any value it would have set unchanged.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module SK_ModReplaceInOut

    ''' <summary>
    ''' Returns True when P_Nbox is blank. Otherwise it returns True only when a Replacein row
    ''' matches the credit number in Text27, and it copies that row's Gross into Text57 with two
    ''' decimals. P_Nbox only decides whether a lookup happens; the key comes from Text27.
    ''' </summary>
    Public Function Sk_RplInnoValidate(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
        On Error Resume Next
        Dim Recount As Integer
        Dim SkQry As ADODB.Recordset
        With SK_FrmReplaceInOut
            ' False is the default, so no match, or an error that skips the assignment below,
            ' leaves the result False.
            Sk_RplInnoValidate = False
            If P_Nbox.Text.Trim <> "" Then
                SkQry = New ADODB.Recordset
                ' Single quotes in the typed value are doubled so the value stays inside the SQL
                ' string literal.
                SkQry.Open("Select * From Replacein Where Val(Creditno) = '" & Replace(.Text27.Text, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' If Open failed, this assignment is skipped under Resume Next and Recount keeps
                ' its starting 0, which leads to a False result.
                Recount = SkQry.RecordCount()
                If Recount > 0 Then
                    .Text57.Text = Format(Val(SkQry.Fields("Gross").Value), "########0.00")
                    Sk_RplInnoValidate = True
                End If
                SkQry.Close()
            Else
                Sk_RplInnoValidate = True
            End If
        End With
        Recount = 0
        SkQry = Nothing
    End Function

    ''' <summary>
    ''' Returns True when P_Nbox is blank. Otherwise it loads the Replaceout invoice numbered in
    ''' Text77 into the form's date, remarks and fixed quantity and rate fields, and reduces the
    ''' fixed quantity by what other credit notes already hold against it. It returns True only when
    ''' that invoice exists.
    ''' </summary>
    Public Function Sk_RplOutnoValidate(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
        On Error Resume Next
        Dim Recount As Integer
        Dim SkQry As ADODB.Recordset
        Dim SkQry1 As ADODB.Recordset
        With SK_FrmReplaceInOut
            Sk_RplOutnoValidate = False
            If P_Nbox.Text.Trim <> "" Then
                SkQry = New ADODB.Recordset
                SkQry1 = New ADODB.Recordset

                ' The mask is removed before the text is cleared and then restored, so the box
                ' ends empty but still carries the date mask before any lookup result arrives.
                .MaskEdBox9.Mask = ""
                .MaskEdBox9.Text = ""
                .MaskEdBox9.Mask = "##/##/####"
                ' The invoice number goes through Val, so non-numeric text in Text77 becomes 0 and
                ' is placed unquoted in the SQL.
                SkQry1.Open("Select * From Replaceout Where Invno = (" & Val(.Text77.Text) & ")", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Recount = SkQry1.RecordCount()
                If Recount > 0 Then
                    If Not IsDBNull(SkQry1.Fields("Invdate").Value) Then
                        ' The stored date is written back as day/month/year to suit the ##/##/####
                        ' mask.
                        .MaskEdBox9.Text = Format(CDate(SkQry1.Fields("Invdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox9.Text = ""
                    End If
                    .TxtOutRemarks.Text = IIf(IsDBNull(SkQry1.Fields("remarks").Value) = True, "", SkQry1.Fields("remarks").Value)
                    .txtTfixqty.Text = SkQry1.Fields("TotalFixQty").Value
                    .TxtTfixrate.Text = SkQry1.Fields("TotalFixRate").Value

                    ' Sums quantity plus free quantity over detail lines with status 'F' on every
                    ' replacement-in note linked to this out invoice, leaving out the note
                    ' currently in Text1. The current note's own lines therefore do not reduce its
                    ' own available quantity.
                    SkQry.Open("select sum(replaceindetail.quantity+replaceindetail.quantityfree) as qty from  replaceindetail INNER JOIN replacein ON replaceindetail.creditno=replacein.creditno  Where replacein.Rploutno=(" & Val(.Text77.Text) & ") and replaceindetail.status='F' and replacein.creditno<> " & Val(.Text1.Text) & "", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Recount = SkQry.RecordCount()
                    If Recount > 0 Then
                        ' SUM over no rows gives a null; DBNull.ToString returns an empty string
                        ' and Val turns that into 0, so nothing is subtracted.
                        .Label97.Text = Val(SkQry.Fields("qty").Value.ToString)
                        ' Worked example: TotalFixQty 100 with 30 already taken by other notes
                        ' gives Label97 = 30 and txtTfixqty = 70.
                        .txtTfixqty.Text = Val(.txtTfixqty.Text) - Val(.Label97.Text)
                    End If
                    SkQry.Close()
                    ' True depends only on the Replaceout row existing; a failed sum query above
                    ' does not change it.
                    Sk_RplOutnoValidate = True
                End If
                SkQry1.Close()
            Else
                Sk_RplOutnoValidate = True
            End If
        End With
        Recount = 0
        SkQry = Nothing
        SkQry1 = Nothing
    End Function
    ''' <summary>
    ''' Computes the replacement-in net amount and its round-off into Text20 and Text19 from the
    ''' amount fields on the form.
    ''' </summary>
    Public Sub Sk_GetReplInGross(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        On Error Resume Next
        Dim Netamount As Double
        Dim Dblnetamount As Double
        Dim RoundOff As Double
        With SK_FrmReplaceInOut
            ' Text17 is recomputed as Text15 × Text16 / 100 only when both are positive, e.g. 1000
            ' and 5 give 50.00. Otherwise Text17 keeps whatever it held and is still subtracted
            ' below.
            If Val(.Text15.Text) > 0 Then
                If Val(.Text16.Text) > 0 Then
                    .Text17.Text = Format(Val(.Text15.Text) * Val(.Text16.Text) / 100, "########0.00")
                End If
            End If
            ' Net before rounding = Text12 + Text13 + Text18 − Text14 − Text17.
            Dblnetamount = Val(.Text12.Text) + Val(.Text13.Text) + Val(.Text18.Text) - Val(.Text14.Text) - Val(.Text17.Text)
            ' The whole part plus 0.5 is compared with the exact amount to pick a rounded value.
            ' For a positive amount, a fraction below .5 rounds down and a fraction above .5
            ' rounds up. An amount ending in exactly .5 is kept as it is.
            Netamount = Fix(Val(Dblnetamount))
            Netamount = Netamount + 0.5
            If Val(Netamount) > Val(Dblnetamount) Then
                Netamount = Netamount - 0.5
            Else
                If Val(Netamount) < Val(Dblnetamount) Then
                    Netamount = Netamount + 0.5
                End If
            End If
            ' Round-off is rounded minus exact. For example, 123.40 gives 123.00 and −0.40, 123.70
            ' gives 124.00 and 0.30, and 123.50 gives 123.50 and 0.00.
            RoundOff = Val(Netamount) - Val(Dblnetamount)
            .Text19.Text = Format(Val(RoundOff), "########0.00")
            .Text20.Text = Format(Val(Netamount), "########0.00")
        End With
        RoundOff = 0
        Netamount = 0
        Dblnetamount = 0
    End Sub
    ''' <summary>
    ''' Same calculation as Sk_GetReplInGross but for the replacement-out side. Text61 = Text63 ×
    ''' Text62 / 100 when both are positive, and net = Text66 + Text65 + Text60 − Text64 − Text61.
    ''' Round-off goes to Text59 and the net amount to Text58.
    ''' </summary>
    Public Sub Sk_GetReplOutGross(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        On Error Resume Next
        Dim Netamount As Double
        Dim Dblnetamount As Double
        Dim RoundOff As Double
        With SK_FrmReplaceInOut
            If Val(.Text63.Text) > 0 Then
                If Val(.Text62.Text) > 0 Then
                    .Text61.Text = Format(Val(.Text63.Text) * Val(.Text62.Text) / 100, "########0.00")
                End If
            End If
            Dblnetamount = Val(.Text66.Text) + Val(.Text65.Text) + Val(.Text60.Text) - Val(.Text64.Text) - Val(.Text61.Text)
            Netamount = Fix(Val(Dblnetamount))
            Netamount = Netamount + 0.5
            If Val(Netamount) > Val(Dblnetamount) Then
                Netamount = Netamount - 0.5
            Else
                If Val(Netamount) < Val(Dblnetamount) Then
                    Netamount = Netamount + 0.5
                End If
            End If
            RoundOff = Val(Netamount) - Val(Dblnetamount)
            .Text59.Text = Format(Val(RoundOff), "########0.00")
            .Text58.Text = Format(Val(Netamount), "########0.00")
        End With
        RoundOff = 0
        Netamount = 0
        Dblnetamount = 0
    End Sub


    ''' <summary>
    ''' Shows a batch picker for stock, fills its grid from P_Sql and, on acceptance, writes the
    ''' chosen value into P_Nbox and moves focus to P_Sbox. Callers get the outcome through P_Nbox
    ''' and the focus change, not through the return value.
    ''' </summary>
    Public Function Sk_RplOutStockSelectionwindow(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef P_Nbox As System.Windows.Forms.Control, ByRef P_Sql As Object, ByRef P_Title As Object, ByRef G_Con As ADODB.Connection, ByRef P_Sbox As System.Windows.Forms.Control, Optional ByRef P_ESCBox As Object = Nothing) As Object
        On Error Resume Next
        Dim SkForm As New SK_FrmMulticolSelection
        Dim RowFrmCount, RecordFrmCount As Integer
        Dim Pctop, PcLeft, Pcbottom, PcRight As Object
        Dim PcTWidth, PcTHeight As Object
        Dim RctWindow As New PmsUtl.RECT
        Dim D1 As ADODB.Recordset
        With SkForm
            .Text1.Text = ""
            .Text2.Text = ""
            ' Label1 carries the control's current text into the picker, where it is passed to
            ' SK_Resetgridtext below.
            .Label1.Text = P_Nbox.Text
            .Label10.Text = P_Title
            'Screen
            PmsUtl.GetWindowRect(P_Nbox.Handle.ToInt32, RctWindow)
            Pctop = RctWindow.Top
            PcLeft = RctWindow.Left
            Pcbottom = RctWindow.bottom
            PcRight = RctWindow.Right
            ' The right and bottom edges the picker would reach if placed at the control's
            ' top-left corner.
            PcTWidth = .Width + PcLeft
            PcTHeight = .Height + Pctop

            ' If the picker would pass the right edge of the primary screen size, which is
            ' converted with PixelsToTwipsX, its right edge is aligned with the control's right
            ' edge instead.
            If (PcTWidth > VB6.PixelsToTwipsX(Windows.Forms.Screen.PrimaryScreen.Bounds.Width)) Then
                PcLeft = PcRight - .Width
            End If
            ' In the same way, if it would pass the bottom edge, its bottom is aligned with the
            ' control's bottom.
            If (PcTHeight > VB6.PixelsToTwipsY(Windows.Forms.Screen.PrimaryScreen.Bounds.Height)) Then
                Pctop = Pcbottom - .Height
            End If
            '--------
            .Top = Pctop
            .Left = PcLeft
            ' One fixed header row plus six columns matches the six headings set below.
            SkForm.MSHFlexGrid1.Rows = 2
            SkForm.MSHFlexGrid1.Cols = 6
            SkForm.MSHFlexGrid1.FixedRows = 1
            D1 = New ADODB.Recordset
            D1.Open(P_Sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            RecordFrmCount = D1.RecordCount()
            ' The grid is bound only when the query returned rows. With no rows, the dialog is
            ' never shown and P_Nbox is left unchanged.
            If RecordFrmCount > 0 Then
                SkForm.MSHFlexGrid1.Recordset = D1
            End If
            D1.Close()
            If RecordFrmCount > 0 Then
                SkForm.MSHFlexGrid1.ColWidth(0) = 2000
                SkForm.MSHFlexGrid1.ColAlignmentFixed(0) = 1 'CENTER
                SkForm.MSHFlexGrid1.ColAlignment(0) = 1 'CENTER
                SkForm.MSHFlexGrid1.TextMatrix(0, 0) = "BATCH NO"
                SkForm.MSHFlexGrid1.ColWidth(1) = 1000
                SkForm.MSHFlexGrid1.ColAlignmentFixed(1) = 1 'CENTER
                SkForm.MSHFlexGrid1.ColAlignment(1) = 1 'CENTER
                SkForm.MSHFlexGrid1.TextMatrix(0, 1) = "CURR QTY"
                SkForm.MSHFlexGrid1.ColWidth(2) = 1500
                SkForm.MSHFlexGrid1.ColAlignmentFixed(2) = 1 'CENTER
                SkForm.MSHFlexGrid1.ColAlignment(2) = 7 'right
                SkForm.MSHFlexGrid1.TextMatrix(0, 2) = "SALE RATE"
                SkForm.MSHFlexGrid1.ColWidth(3) = 1500
                SkForm.MSHFlexGrid1.ColAlignmentFixed(3) = 1 'CENTER
                SkForm.MSHFlexGrid1.ColAlignment(3) = 7 'right
                SkForm.MSHFlexGrid1.TextMatrix(0, 3) = "PURCH RATE"
                SkForm.MSHFlexGrid1.ColWidth(4) = 1500
                SkForm.MSHFlexGrid1.ColAlignmentFixed(4) = 1 'CENTER
                SkForm.MSHFlexGrid1.ColAlignment(4) = 7 'right
                SkForm.MSHFlexGrid1.TextMatrix(0, 4) = "M.R.P"
                SkForm.MSHFlexGrid1.ColWidth(5) = 1500
                SkForm.MSHFlexGrid1.ColAlignmentFixed(5) = 1 'CENTER
                SkForm.MSHFlexGrid1.ColAlignment(5) = 7 'right
                SkForm.MSHFlexGrid1.TextMatrix(0, 5) = "NET RATE"
                'CALL RESETGRID
                PmsUtl.SK_Resetgridtext(.MSHFlexGrid1, .Label1.Text, 0, 0) '07-09-2006 AT 13:35 AM
                'grid contains more than 1 to 3 records DISPLAY MSG
                If SkForm.MSHFlexGrid1.Rows > 13 Then
                    .Label2.Visible = True
                    .Label3.Visible = True
                    RowFrmCount = SkForm.MSHFlexGrid1.Rows - 13
                    .Label3.Text = RowFrmCount & " MORE RECORDS"
                End If
                'grid contains more than 1 to 3 records DISPLAY MSG
                .ShowDialog()
                ' Text2 reading 0 is treated as acceptance: focus moves on and Text1, the picked
                ' value, is copied into P_Nbox. Any other value is treated as an escape and sends
                ' focus to P_ESCBox, but only when that is a TextBox.
                If Val(.Text2.Text) = 0 Then
                    P_Sbox.Focus()
                    P_Nbox.Text = .Text1.Text
                Else
                    If TypeOf P_ESCBox Is System.Windows.Forms.TextBox Then
                        P_ESCBox.Focus()
                    End If
                End If
            End If
            SkForm.Close()
        End With
        RowFrmCount = 0
        RecordFrmCount = 0
        PcTHeight = Nothing
        PcTWidth = Nothing
        PcRight = Nothing
        Pcbottom = Nothing
        PcLeft = Nothing
        Pctop = Nothing
        RctWindow = Nothing
        D1 = Nothing
    End Function
    ''' <summary>
    ''' Loads the stock row for the product in Text69 and batch in Text56. It fills MRP (Text55), a
    ''' rate chosen by the billing mode (Text51), discount (Text44), net rate (Text42) and expiry
    ''' (MaskEdBox10). Each field is blank when its column is null or empty.
    ''' </summary>
    Public Sub Sk_GetRploutProductBatchdetail(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        On Error Resume Next
        Dim STR As String = String.Empty
        Dim Recount As Integer
        Dim SkQrypaymentdate As ADODB.Recordset
        With SK_FrmReplaceInOut
            ' Clearing every output first means a batch that is not found leaves all of them blank
            ' rather than showing the previous batch.
            .MaskEdBox10.Mask = ""
            .MaskEdBox10.Text = ""
            ' With pms.UseDateInDMY the expiry takes a full day/month/year mask; otherwise it
            ' takes month/year only. The formatting further down uses the same choice.
            .MaskEdBox10.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
            .Text55.Text = ""
            .Text51.Text = ""
            .Text44.Text = ""
            .Text42.Text = ""
            SkQrypaymentdate = New ADODB.Recordset
            SkQrypaymentdate.Open("Select * From Stock Where Val(pno1) = '" & Replace(.Text69.Text, "'", "''") & "' And Batchno = '" & Replace(.Text56.Text, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Recount = SkQrypaymentdate.RecordCount()
            If Recount > 0 Then
                If Not IsDBNull(SkQrypaymentdate.Fields("mrp").Value) Then
                    If SkQrypaymentdate.Fields("mrp").Value <> "" Then
                        .Text55.Text = Format(Val(SkQrypaymentdate.Fields("mrp").Value.ToString), "########0.00")
                    Else
                        .Text55.Text = ""
                    End If
                Else
                    .Text55.Text = ""
                End If
                '----
                '14/01/2020 gets field value as saleRate,PurchaseRate,NetRate,TradeRate,MSRRate,InstRate,MRP as per salemode > default salerate
                STR = .txtoutbillingon.Text.Trim.ToUpper
                If STR = UCase("SaleRate") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("salerate").Value) Then
                        If SkQrypaymentdate.Fields("salerate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("salerate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = UCase("PurchaseRate") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("purchaserate").Value) Then
                        If SkQrypaymentdate.Fields("purchaserate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("purchaserate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = UCase("NetRate") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("netrate").Value) Then
                        If SkQrypaymentdate.Fields("netrate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("netrate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = UCase("TradeRate") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("traderate").Value) Then
                        If SkQrypaymentdate.Fields("traderate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("traderate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = UCase("MSRRate") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("msrrate").Value) Then
                        If SkQrypaymentdate.Fields("msrrate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("msrrate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = UCase("InstRate") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("instrate").Value) Then
                        If SkQrypaymentdate.Fields("instrate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("instrate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = UCase("MRP") Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("mrp").Value) Then
                        If SkQrypaymentdate.Fields("mrp").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("mrp").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                ElseIf STR = "" Then
                    If Not IsDBNull(SkQrypaymentdate.Fields("salerate").Value) Then
                        If SkQrypaymentdate.Fields("salerate").Value <> "" Then
                            .Text51.Text = Format(Val(SkQrypaymentdate.Fields("salerate").Value.ToString), "########0.00")
                        Else
                            .Text51.Text = ""
                        End If
                    Else
                        .Text51.Text = ""
                    End If

                End If
                '-----
                If Not IsDBNull(SkQrypaymentdate.Fields("discount").Value) Then
                    If SkQrypaymentdate.Fields("discount").Value <> "" Then
                        .Text44.Text = Format(Val(SkQrypaymentdate.Fields("discount").Value.ToString), "########0.00")
                    Else
                        .Text44.Text = ""
                    End If
                Else
                    .Text44.Text = ""
                End If
                ' Text42 always shows the net rate, whatever rate the billing mode put in Text51.
                If Not IsDBNull(SkQrypaymentdate.Fields("netrate").Value) Then
                    If SkQrypaymentdate.Fields("netrate").Value <> "" Then
                        .Text42.Text = Format(Val(SkQrypaymentdate.Fields("netrate").Value.ToString), "########0.00")
                    Else
                        .Text42.Text = ""
                    End If
                Else
                    .Text42.Text = ""
                End If
                If Not IsDBNull(SkQrypaymentdate.Fields("Expdate").Value) Then
                    If SkQrypaymentdate.Fields("Expdate").Value <> "" Then
                        .MaskEdBox10.Text = Format(CDate(SkQrypaymentdate.Fields("Expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Else
                        .MaskEdBox10.Text = ""
                    End If
                Else
                    .MaskEdBox10.Text = ""
                End If

            End If
            SkQrypaymentdate.Close()
        End With
        STR = Nothing
        Recount = 0
        SkQrypaymentdate = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when the batch number is blank, because there is nothing to check. Otherwise it
    ''' returns True only when a Stock row matches both P_Pno and P_Batchno.
    ''' </summary>
    Public Function Sk_ValidRoutStockBatchno(ByRef P_Pno As Object, ByRef P_Batchno As Object) As Boolean
        On Error Resume Next
        Dim Recount As Integer
        Dim SkQry As ADODB.Recordset
        If P_Batchno.ToString.Trim <> "" Then
            SkQry = New ADODB.Recordset
            ' Appending an empty string turns a Nothing argument into an empty string before the
            ' quotes are doubled.
            SkQry.Open("Select * From Stock Where Val(Pno1) = '" & Replace(P_Pno & "", "'", "''") & "' And batchno = '" & Replace(P_Batchno & "", "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' If Open failed, Recount keeps its starting 0 and the function returns False.
            Recount = SkQry.RecordCount()
            If Recount > 0 Then
                Sk_ValidRoutStockBatchno = True
            Else
                Sk_ValidRoutStockBatchno = False
            End If
            SkQry.Close()
        Else
            Sk_ValidRoutStockBatchno = True
        End If
        Recount = 0
        SkQry = Nothing
    End Function
End Module
