' Saves a release document from the form passed as Form3109: one header row in the Release table
' and one row per filled grid line in releasedetail, both keyed by the number in Text5. Stock and
' godown stock are kept in step along the way. In Modify mode the existing detail rows are first
' reversed out of stock and deleted, and the grid lines are then re-added and booked into stock
' again. Accept mode appends a new header instead and skips the reversal. After the rows are
' written, multi-unit data is saved, and so is additional info when its button is visible.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module3109
    Public pmsessgballRelease As New pmsEssGbNetAll
    ''' <summary>
    ''' Command2's caption picks the mode, either "&amp;Accept" for a new release or "&amp;Modify"
    ''' to rewrite one. userLogProduct is ByRef and is always replaced by a fresh list, so the
    ''' caller gets one log entry per saved grid line.
    ''' </summary>
    Public Sub ReleaseAdd(ByRef pmsFrmOInfoRelease As Form, ByVal Form3109 As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' Any failing statement is skipped and execution carries on with the next one, so a bad
        ' value or a failed Update does not stop the save. The one explicit bail-out is the
        ' Modify-with-no-record check.
        On Error Resume Next

        Dim temp As String = String.Empty
        Dim strsql As String = String.Empty
        Dim RsProduct1, RsProduct As New ADODB.Recordset
        Dim LastPno2 As Object
        Dim SrNo As Integer
        Dim lpno1 As Double
        Dim StockPno2 As Integer
        Dim sbal As String = String.Empty
        Dim Ssql As String = String.Empty
        Dim SsqlProduct As String = String.Empty
        Dim found As Integer
        Dim s As String = String.Empty
        Dim sDetail As String = String.Empty
        Dim Nunittype As Double

        Dim txtinvnofrm As String = String.Empty

        Dim Rs As New ADODB.Recordset
        Dim RsRsrelease As New ADODB.Recordset
        Dim RsReleasedetail1 As New ADODB.Recordset
        Dim Rsstock1 As New Recordset
        Dim Rsproduct2 As New Recordset

        ' Val keeps only the leading number, so the invoice number in the SQL is always numeric
        ' text: "12A" becomes "12", and a blank box becomes "0".
        txtinvnofrm = Val(Form3109.Text5.Text)

        With RsRsrelease
            If .State = ObjectStateEnum.adStateOpen Then .Close()
            ' All matching header rows are loaded with a static, pessimistic cursor, so fields can
            ' be edited and written back through this recordset.
            s = "Select * from Release where invno=" & txtinvnofrm & ""
            .Open(s, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        End With

        If Form3109.Command2.Text = "&Accept" Then
            ' Accept appends a new header row; the earlier MoveLast does not change where AddNew
            ' puts it.
            If (RsRsrelease.RecordCount) > 0 Then RsRsrelease.MoveLast()
            RsRsrelease.AddNew()

        ElseIf Form3109.Command2.Text = "&Modify" Then
            ' A release can be modified only if a header with this number exists; otherwise the
            ' user is told and nothing is written.
            If (RsRsrelease.EOF = False) Then
                temp = CStr(RsRsrelease.Fields("invno").Value)
            Else
                MsgBox("No. Not Found")
                Exit Sub
            End If
        End If
        ' invno is set only for new headers, so in Modify mode the stored number is never changed.
        If Form3109.Command2.Text = "&Accept" Then
            RsRsrelease.Fields("invno").Value = Val(Form3109.Text5.Text)
        End If
        ' A blank masked date stores no invoice date rather than failing in CDate.
        If DateFormatDll.IsMaskDateBlank(Form3109.Text6) = True Then
            RsRsrelease.Fields("invdate").Value = Nothing
        Else
            RsRsrelease.Fields("invdate").Value = CDate(Form3109.Text6.Text)
        End If
        RsRsrelease.Fields("noitem").Value = Val(Form3109.Text20.Text)
        ' The total is stored as text with two decimals, so "1234.5" is saved as "1234.50".
        RsRsrelease.Fields("total").Value = Format(Val(Form3109.Text12.Text), "########0.00")

        Dim remarks As String = String.Empty
        Dim remarks2 As String = String.Empty
        Dim lns() As String
        Dim lng_count, lng_pos As Integer
        ' In multiline mode the text is split on carriage returns, and piece i (counting from
        ' zero) loses its first i characters before the pieces are joined. For example, "AB" +
        ' vbCrLf + "CD" splits into "AB" and vbLf & "CD", which join to "ABCD". The first 80
        ' characters go to remarks and the untouched text goes to remarks2.
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
            remarks = Form3109.Text37.Text.ToString.Trim
            lns = Split(remarks, vbCr)
            For lng_count = 0 To UBound(lns)
                lng_pos = lng_pos + 1
                remarks2 = remarks2 & Mid(lns(lng_count), lng_pos)
            Next
            remarks = Left(remarks2, 80)
            RsRsrelease.Fields("remarks").Value = remarks
            RsRsrelease.Fields("remarks2").Value = Form3109.Text37.Text
        Else
            RsRsrelease.Fields("remarks").Value = Form3109.Text37.Text
        End If

        RsRsrelease.Fields("postinginaccount").Value = Form3109.Check1.Checked
        RsRsrelease.Fields("postinginreport").Value = Form3109.Check2.Checked
        RsRsrelease.Fields("calculationon").Value = Form3109.Text3.Text
        RsRsrelease.Fields("gross").Value = Val(Form3109.Text14.Text)

        ' The old detail rows for this number are loaded here in both modes; only Modify mode
        ' walks and deletes them, and both modes append the new lines to this recordset.
        With RsReleasedetail1
            If .State = ObjectStateEnum.adStateOpen Then .Close()
            sDetail = "Select * from releasedetail where invno=" & txtinvnofrm & ""
            .Open(sDetail, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        End With
        If (RsReleasedetail1.RecordCount) > 0 Then RsReleasedetail1.MoveFirst()

        ' Each old detail line is undone before the grid is re-saved, so stock is not counted
        ' twice. Its quantity plus free quantity is taken back out of every stock row of the same
        ' product whose batch number matches. A null batch counts as an empty string.
        If Form3109.Command2.Text = "&Modify" Then
            While RsReleasedetail1.EOF = False
                Dim bno As String
                Dim bno1 As String
                With Rsstock1
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    strsql = "Select * from stock where pno1=" & Val(RsReleasedetail1.Fields("pno1").Value) & ""
                    .Open(strsql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If (.EOF = False) Then
                        Do Until .EOF
                            bno = String.Empty
                            bno = IIf(IsDBNull(Rsstock1.Fields("batchno").Value), "", Rsstock1.Fields("batchno").Value)

                            bno1 = String.Empty
                            bno1 = IIf(IsDBNull(RsReleasedetail1.Fields("batchno").Value), "", RsReleasedetail1.Fields("batchno").Value)

                            If bno = bno1 Then
                                ' For example, with stock 50 for the batch and an old line of
                                ' quantity 10 plus 2 free, the batch is left at 38.
                                .Fields("quantity").Value = (Val(Rsstock1.Fields("quantity").Value.ToString) - (Val(RsReleasedetail1.Fields("quantity").Value.ToString) + Val(RsReleasedetail1.Fields("freequantity").Value.ToString)))
                                .Update()
                                .Update()
                            End If
                            .MoveNext()
                            bno = Nothing
                            bno1 = Nothing
                        Loop
                    End If
                End With
                Nunittype = Val(RsReleasedetail1.Fields("quantity").Value.ToString) + Val(RsReleasedetail1.Fields("freequantity").Value.ToString)

                'updating godown stock
                PmsUtl.asUpdateGodownStockFromInvoice(CStr(RsReleasedetail1.Fields("godownname").Value), CInt(RsReleasedetail1.Fields("pno1").Value), CStr(RsReleasedetail1.Fields("batchno").Value), Nunittype, 2, 0, "")
                ' Only after its stock has been reversed is the old line deleted, and then the
                ' loop moves to the next old line.
                RsReleasedetail1.Delete(AffectEnum.adAffectCurrent)
                RsReleasedetail1.MoveNext()

            End While
        End If
        SrNo = 1

        ' Any list the caller passed in is discarded here.
        userLogProduct = New List(Of PmsUtl.UserLogModel)()

        ' Grid row 0 is skipped. Only rows with text in column 0 are saved, and blank rows are
        ' passed over entirely.
        For SrNo = 1 To Form3109.ListGrid.Rows - 1
            found = -1
            If (Form3109.ListGrid.TextMatrix(SrNo, 0).ToString.Length > 0) Then
                RsReleasedetail1.AddNew()
            End If

            lpno1 = Val(Form3109.ListGrid.TextMatrix(SrNo, 11))
            If Form3109.ListGrid.TextMatrix(SrNo, 0).ToString.Length > 0 Then

                ' Each log entry takes the product number (column 11), the batch (column 2), the
                ' rate (column 7), the fixed values 0 and "N", and the position (column 12).
                userLogProduct.Add(New PmsUtl.UserLogModel(Val(Form3109.ListGrid.TextMatrix(SrNo, 11)), Form3109.ListGrid.TextMatrix(SrNo, 2), Val(Form3109.ListGrid.TextMatrix(SrNo, 7)), 0, "N", Val(Form3109.ListGrid.TextMatrix(SrNo, 12))))

                RsReleasedetail1.Fields("invno").Value = Val(Form3109.Text5.Text)
                RsReleasedetail1.Fields("pno1").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 11))
                RsReleasedetail1.Fields("freequantity").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 6))
                RsReleasedetail1.Fields("quantity").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 5))
                RsReleasedetail1.Fields("godownname").Value = Form3109.ListGrid.TextMatrix(SrNo, 9)
                RsReleasedetail1.Fields("amount").Value = Format(Val(Form3109.ListGrid.TextMatrix(SrNo, 8)), "########0.00")
                RsReleasedetail1.Fields("rate").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 7))
                ' batchtoprint receives the product number from column 11, the same value that
                ' goes into pno1.
                RsReleasedetail1.Fields("batchtoprint").Value = Form3109.ListGrid.TextMatrix(SrNo, 11)
                ' An expiry that does not parse as a date is stored as a database null.
                If IsDate(Form3109.ListGrid.TextMatrix(SrNo, 3)) = True Then
                    RsReleasedetail1.Fields("expdate").Value = Form3109.ListGrid.TextMatrix(SrNo, 3)
                Else
                    RsReleasedetail1.Fields("expdate").Value = DBNull.Value
                End If
                RsReleasedetail1.Fields("BatchNo").Value = Form3109.ListGrid.TextMatrix(SrNo, 2)
                RsReleasedetail1.Fields("mrp").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 4))
                RsReleasedetail1.Fields("packing").Value = Form3109.ListGrid.TextMatrix(SrNo, 1)
                RsReleasedetail1.Fields("productPos").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 12))

                'Calling function to update GodownStock table
                PmsUtl.asUpdateGodownStockFromInvoice(Trim(Form3109.ListGrid.TextMatrix(SrNo, 9)), lpno1, Trim(Form3109.ListGrid.TextMatrix(SrNo, 2)), Val(Form3109.ListGrid.TextMatrix(SrNo, 5)) + Val(Form3109.ListGrid.TextMatrix(SrNo, 6)), 3, 0, "")

                With RsProduct
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    Dim batch_release As String = Form3109.ListGrid.TextMatrix(SrNo, 2).Trim.Replace("'", "''")
                    'Modified 27 Jul 2010 (pno2 added in query)
                    Ssql = "select pno1,pno2,batchno,quantity from stock where pno1 = " & lpno1.ToString.Trim & " and Trim(batchno) ='" & batch_release & "'"
                    .Open(Ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If .EOF = False Then
                        If (.RecordCount) > 0 Then .MoveFirst()

                        'Modified 27 Jul 2010
                        found = 0

                        ' Every stock row whose trimmed batch equals the grid batch gets the
                        ' line's quantity plus free quantity added. Its pno2 is kept for the
                        ' detail row, and found is set to 1.
                        While .EOF = False
                            Dim strBatchNo As String = String.Empty
                            strBatchNo = IIf(IsDBNull(RsProduct.Fields("batchno").Value), "", RsProduct.Fields("batchno").Value)
                            If Form3109.ListGrid.TextMatrix(SrNo, 3) <> "" Then
                                If strBatchNo.Trim = Form3109.ListGrid.TextMatrix(SrNo, 2).Trim Then
                                    .Fields("quantity").Value = (Val(RsProduct.Fields("quantity").Value.ToString) + Val(Form3109.ListGrid.TextMatrix(SrNo, 5)) + Val(Form3109.ListGrid.TextMatrix(SrNo, 6)))
                                    .Update()
                                    .Update()
                                    LastPno2 = RsProduct.Fields("pno2").Value
                                    found = 1

                                End If
                            Else
                                If strBatchNo.Trim = Form3109.ListGrid.TextMatrix(SrNo, 2).Trim Then
                                    .Fields("quantity").Value = (Val(RsProduct.Fields("quantity").Value.ToString) + Val(Form3109.ListGrid.TextMatrix(SrNo, 5)) + Val(Form3109.ListGrid.TextMatrix(SrNo, 6)))
                                    .Update()
                                    .Update()
                                    LastPno2 = RsProduct.Fields("pno2").Value
                                    found = 1

                                End If

                            End If
                            .MoveNext()

                            strBatchNo = Nothing
                        End While

                        ' The query returned rows, but none matched in this loop. A new stock row
                        ' is then created for the batch with pno2 one above the product's current
                        ' maximum, so a product whose highest pno2 is 4 gets 5.
                        If found = 0 Then
                            StockPno2 = 0
                            'New Added to a Batch

                            If (Rsproduct2.State = ObjectStateEnum.adStateOpen) Then Rsproduct2.Close()
                            Ssql = "select max(pno2) as m1  from stock where pno1 = " & lpno1.ToString.Trim & ""
                            Rsproduct2.Open(Ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            LastPno2 = Rsproduct2.Fields("m1").Value
                            LastPno2 = LastPno2 + 1

                            If (RsProduct1.State = ObjectStateEnum.adStateOpen) Then RsProduct1.Close()
                            sbal = "Select * from stock where pno1=" & Val(lpno1) & ""
                            RsProduct1.Open(sbal, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            RsProduct1.AddNew()
                            RsProduct1.Fields("pno1").Value = lpno1
                            RsProduct1.Fields("pno2").Value = LastPno2
                            RsProduct1.Fields("batchno").Value = Form3109.ListGrid.TextMatrix(SrNo, 2).Trim
                            If Form3109.ListGrid.TextMatrix(SrNo, 3) <> "" Then
                                RsProduct1.Fields("expdate").Value = CDate(Form3109.ListGrid.TextMatrix(SrNo, 3))
                            End If
                            ' The entry date comes from the form's invoice date box; a blank box
                            ' makes CDate fail, and that failure is skipped.
                            RsProduct1.Fields("entdate").Value = CDate(Form3109.Text6.Text)
                            RsProduct1.Fields("quantity").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 5)) + Val(Form3109.ListGrid.TextMatrix(SrNo, 6))
                            RsProduct1.Fields("salerate").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 7))

                            RsProduct1.Fields("mrp").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 4))

                            RsProduct1.Update()
                            RsProduct1.Update()

                        End If

                    Else

                        ' No stock row exists for this product and batch, so a new one is inserted
                        ' with pno2 0, holding the line's full quantity plus free quantity.
                        LastPno2 = 0

                        If (RsProduct1.State = ObjectStateEnum.adStateOpen) Then RsProduct1.Close()
                        sbal = "Select * from stock where pno1=" & Val(lpno1) & ""
                        RsProduct1.Open(sbal, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        If (RsProduct1.RecordCount) > 0 Then RsProduct1.MoveLast()
                        RsProduct1.AddNew()

                        If (Rs.State = ObjectStateEnum.adStateOpen) Then Rs.Close()
                        SsqlProduct = "Select * from product where pno1=" & lpno1 & ""
                        Rs.Open(SsqlProduct, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        RsProduct1.Fields("quantity").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 5)) + Val(Form3109.ListGrid.TextMatrix(SrNo, 6))

                        RsProduct1.Fields("pno1").Value = lpno1
                        RsProduct1.Fields("pno2").Value = LastPno2
                        RsProduct1.Fields("batchno").Value = Form3109.ListGrid.TextMatrix(SrNo, 2).Trim
                        If IsDate(Form3109.ListGrid.TextMatrix(SrNo, 3)) = True Then
                            RsProduct1.Fields("expdate").Value = CDate(Form3109.ListGrid.TextMatrix(SrNo, 3))
                        End If
                        RsProduct1.Fields("entdate").Value = CDate(Form3109.Text6.Text)
                        RsProduct1.Fields("quantity").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 5)) + Val(Form3109.ListGrid.TextMatrix(SrNo, 6))
                        RsProduct1.Fields("salerate").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 7))

                        RsProduct1.Fields("mrp").Value = Val(Form3109.ListGrid.TextMatrix(SrNo, 4))

                        RsProduct1.Update()
                        RsProduct1.Update()

                    End If
                End With

                ' The detail row records which stock row (pno2) the line was booked against, so
                ' Modify can later find the batch again through pno1 and batchno.
                RsReleasedetail1.Fields("pno2").Value = LastPno2
                'Modify on 27 Jan 2010
                RsReleasedetail1.Update()
                RsReleasedetail1.Update()
            End If
        Next
        SrNo = 1

        ' The header is written only after all detail and stock rows have been processed.
        RsRsrelease.Update()
        RsRsrelease.Update()

        Dim c1 As New pmsClsMultiUnit_UC
        ' The third argument to the multi-unit save is 0 for a new release and 1 for a modified
        ' one.
        If Form3109.Command2.Text = "&Accept" Then
            c1.dmAcceptMultiUnit(Form3109.dtMUnitRelease, Form3109.Text5.Text, 0, enumMultiUnitProcessCode.MULTIUNIT_RELEASE, enumMultiUnitTransactionType.SALES, False)
        Else
            c1.dmAcceptMultiUnit(Form3109.dtMUnitRelease, Form3109.Text5.Text, 1, enumMultiUnitProcessCode.MULTIUNIT_RELEASE, enumMultiUnitTransactionType.SALES, False)
        End If

        ' Additional info is saved under the release number with the "RELEASE" tag, but only while
        ' its button is shown on the form.
        If Form3109.cmdAddlInfo.Visible = True Then
            Sk_Mod_Req_Globalfunction.asSaveOtherInfoForm(pmsFrmOInfoRelease, Form3109.Text5.Text, "RELEASE", 1)
        End If

        'added on 03-feb-2009---

        'Added on 23-feb-2009
        remarks = Nothing
        remarks2 = Nothing
        lns = Nothing
        'End On - 23-feb-2009
        SsqlProduct = Nothing
        sbal = Nothing
        StockPno2 = Nothing
        LastPno2 = Nothing
        found = Nothing
        Ssql = Nothing
        lpno1 = Nothing
        SrNo = Nothing
        Nunittype = Nothing
        strsql = Nothing
        sDetail = Nothing
        lng_pos = Nothing
        lng_count = Nothing
        temp = Nothing
        s = Nothing
        txtinvnofrm = Nothing
        ''================================================
        If (RsProduct Is Nothing = False) Then
            ' Each recordset is closed and released. A recordset that was never opened fails to
            ' close, and under Resume Next that error is ignored.
            RsProduct.Close()
        End If
        RsProduct = Nothing

        If (Rsproduct2 Is Nothing = False) Then
            Rsproduct2.Close()
        End If
        Rsproduct2 = Nothing

        If (RsRsrelease Is Nothing = False) Then
            RsRsrelease.Close()
        End If
        RsRsrelease = Nothing

        If (RsReleasedetail1 Is Nothing = False) Then
            RsReleasedetail1.Close()
        End If
        RsReleasedetail1 = Nothing

        If (Rsstock1 Is Nothing = False) Then
            Rsstock1.Close()
        End If
        Rsstock1 = Nothing

        If (RsProduct1 Is Nothing = False) Then
            RsProduct1.Close()
        End If
        RsProduct1 = Nothing

        If (Rs Is Nothing = False) Then
            Rs.Close()
        End If
        Rs = Nothing
        'added off 23-feb-2009
    End Sub
End Module
