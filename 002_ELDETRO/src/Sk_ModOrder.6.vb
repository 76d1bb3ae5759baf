' Saves the order on an order-entry form as one companyorder header plus companyorderdetail rows
' for each distinct supplier found on the grid rows. A first pass over the grid collects each
' row's supplier code, falling back to the header supplier or 0. The outer loop then walks those
' codes, rewriting detail rows and the header under the current order number. After each written
' order except the last, it draws a fresh series number into Text12 for the next supplier. Product
' keys written are gathered across all suppliers to flag OrderGenTemp entries as ordered, and the
' last order number is handed to AutoExport.
Imports ADODB
Imports CrystalDecisions.ReportSource
Imports PmsGuidSourceNet4v2.PmsGuidSource
Imports PmsUtl
Imports pmsEssReportNet4v2
Imports System.Math

Partial Module Sk_ModOrder


    ''01-06-14
    Public Sub Sk_AcceptOrderSNoMultiSpl(ByVal SK_FrmOrder As SK_FrmOrder, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing, Optional ByVal saveZeroOrderQtyRows As Boolean = True)
        ' Any runtime error, such as CDate on a malformed masked date or a failed SQL statement,
        ' skips that statement and continues, so a run can finish with only part of the header or
        ' detail written.
        On Error Resume Next
        ' Dof first collects the supplier names seen in the grid, then is reused as the start date
        ' of the OrderGenTemp range; dot is the end date.
        Dim Dof As String = String.Empty
        Dim dot As String = String.Empty
        Dim SPNO As Integer
        Dim THI1 As Double, AD3 As Double, sCode As Double
        Dim RecCt As Integer
        Dim rateprdcul As String = String.Empty
        Dim carta As Double, prod As Double, gros As Double, tot As Double
        Dim q As Integer
        Dim rr As Double
        ' Comma-joined supplier codes, one per newly seen supplier name; split into y, it drives
        ' one order per entry.
        Dim acceptedsnosupl As String = String.Empty
        Dim cst As String = String.Empty
        ' Sgkeyacc and st hold the form-level supplier name and code used for rows that have no
        ' supplier of their own.
        Dim Sgkey As Integer, i As Integer, st As Integer
        Dim Sgkeyacc As String = String.Empty
        Dim ORt As ADODB.Recordset, itmR As ADODB.Recordset
        Dim strRate As String = String.Empty
        Dim strDelengSql As String = String.Empty
        Dim strsql As String = String.Empty
        Dim strExportdate As String = String.Empty
        Dim strOrderNo As String = String.Empty
        Dim strLastSql As String = String.Empty

        With SK_FrmOrder

            If Not .Check11.Checked Then

            End If
            ORt = New ADODB.Recordset
            ' The order number must be non-blank and not "0", and the grid needs at least one data
            ' row beyond row 0; each failure shows a message, sets Text1.Tag to "1" and writes
            ' nothing.
            If .Text1.Text.Trim() = "" Then
                MsgBox("Please Enter Order No ???", MsgBoxStyle.Information)
                .Text1.Focus()
                .Text1.Tag = "1"
            ElseIf .Text1.Text.Trim() = "0" Then
                MsgBox("Order No Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                .Text1.Tag = "1"
            ElseIf .MSHFlexGrid1.Rows < 2 Then
                MsgBox("Please Enter Order Detail ???", MsgBoxStyle.Information)
                .Check4.Checked = True
                .MaskEdBox3.Focus()
                .Text1.Tag = "1"
            Else
                If Not Sk_AnyOrderSupplierSel(SK_FrmOrder) Then

                End If

                ' A blank header supplier gives the name "BLANK" and code 0, so unassigned rows
                ' group under code 0.
                If .Text2.Text.Trim() <> "" Then
                    Sgkeyacc = .Text2.Text
                    st = Val(.Text6.Text)
                Else
                    Sgkeyacc = "BLANK"
                    st = 0
                End If

                itmR = New ADODB.Recordset

                ' Rows rejected by dmShouldSaveOrderDetailRow, which is given
                ' saveZeroOrderQtyRows, are skipped here and in the write pass, so both passes see
                ' the same rows.
                For i = 1 To .MSHFlexGrid1.Rows - 1

                    If Not dmShouldSaveOrderDetailRow(SK_FrmOrder, i, saveZeroOrderQtyRows) Then
                        Continue For
                    End If

                    Sgkey = 0

                    ' Columns 29 to 32 act as flags for four supplier slots; each slot's name is
                    ' in column 8, 10, 12 or 14 and its code in 25 to 28. Later slots override
                    ' earlier ones, so with 29 and 31 both set, the name from column 12 and code
                    ' from column 27 are kept.
                    If Val(.MSHFlexGrid1.TextMatrix(i, 29)) > 0 Then
                        cst = .MSHFlexGrid1.TextMatrix(i, 8)
                        Sgkey = Val(.MSHFlexGrid1.TextMatrix(i, 25))
                    End If

                    If Val(.MSHFlexGrid1.TextMatrix(i, 30)) > 0 Then
                        cst = .MSHFlexGrid1.TextMatrix(i, 10)
                        Sgkey = Val(.MSHFlexGrid1.TextMatrix(i, 26))
                    End If

                    If Val(.MSHFlexGrid1.TextMatrix(i, 31)) > 0 Then
                        cst = .MSHFlexGrid1.TextMatrix(i, 12)
                        Sgkey = Val(.MSHFlexGrid1.TextMatrix(i, 27))
                    End If


                    If Val(.MSHFlexGrid1.TextMatrix(i, 32)) > 0 Then
                        cst = .MSHFlexGrid1.TextMatrix(i, 14)
                        Sgkey = Val(.MSHFlexGrid1.TextMatrix(i, 28))
                    End If

                    If Val(Sgkey) = 0 Then
                        cst = Sgkeyacc
                        Sgkey = st
                    End If

                    ' A code is appended only when its name is not already found inside Dof. InStr
                    ' matches substrings, so with Dof "ABC" a later name "AB" counts as seen. Dof
                    ' grows with every row either way.
                    If InStr(Dof, cst) = 0 Then
                        If acceptedsnosupl = "" Then
                            acceptedsnosupl = Sgkey
                        Else
                            acceptedsnosupl = acceptedsnosupl & "," & Sgkey
                        End If
                    End If

                    If Dof = "" Then
                        Dof = cst
                    Else
                        Dof = Dof & "," & cst
                    End If

                Next

                ' Example: rows for suppliers X, Y, X with codes 5, 7, 5 give "5,7", so y is
                ' {"5","7"} and two orders are written.
                Dim y() As String = Split(acceptedsnosupl, ",")
                ' Text12 carries the order number actually written; it starts as the entered
                ' number and is replaced by a new series number after each supplier.
                .Text12.Text = .Text1.Text

                Dim shdSaveBackYN As Boolean
                shdSaveBackYN = False
                ' With Check11 off and no header supplier, a "0" in y means some rows lack a
                ' supplier; No leaves the sub before any database change, Yes sets shdSaveBackYN
                ' so those rows are written under code 0.
                If Not .Check11.Checked And .Text2.Text.Trim() = "" Then
                    For Each li As String In y
                        If li = "0" Then
                            Dim dr As DialogResult
                            dr = MessageBox.Show("Supplier not selected for some products." & Environment.NewLine & "Do you want to create order for blank supplier ?", "PMS", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If dr = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            Else
                                shdSaveBackYN = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' The list is replaced rather than appended to, so whatever the caller passed in
                ' is discarded.
                userLogProduct = New List(Of UserLogModel)
                ' One iteration per supplier code; the totals reset each time, but rateprdcul
                ' keeps accumulating across iterations.
                For rr = LBound(y) To UBound(y)
                    q = 0
                    tot = 0
                    gros = 0
                    prod = 0
                    carta = 0
                    ' Removing existing detail rows for the current number first means re-saving
                    ' an existing order replaces its lines instead of adding duplicates.
                    strDelengSql = "Delete * From companyorderdetail Where Val(Sno) = '" & Replace(.Text12.Text, "'", "''") & "'"
                    pms.G_Con.Execute(strDelengSql)

                    If Not ORt Is Nothing Then
                        If ORt.State = 1 Then ORt.Close()
                    End If
                    ORt = New ADODB.Recordset
                    strLastSql = "Select * From companyorderdetail Where VAl(Sno) = '" & Replace(.Text12.Text, "'", "''") & "'"
                    ' The open recordset is passed to dmFillCompanyOrderDetailRow, which writes
                    ' each matching row into it.
                    ORt.Open(strLastSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)


                    For i = 1 To .MSHFlexGrid1.Rows - 1
                        If Not dmShouldSaveOrderDetailRow(SK_FrmOrder, i, saveZeroOrderQtyRows) Then
                            Continue For
                        End If

                        cst = 0

                        ' Here the slots are tested 30, 31, 32, then 29, so column 29's code takes
                        ' precedence when several flags are set.
                        If Val(.MSHFlexGrid1.TextMatrix(i, 30)) > 0 Then
                            cst = Val(.MSHFlexGrid1.TextMatrix(i, 26))
                        End If

                        If Val(.MSHFlexGrid1.TextMatrix(i, 31)) > 0 Then
                            cst = Val(.MSHFlexGrid1.TextMatrix(i, 27))
                        End If


                        If Val(.MSHFlexGrid1.TextMatrix(i, 32)) > 0 Then
                            cst = Val(.MSHFlexGrid1.TextMatrix(i, 28))
                        End If


                        If Val(.MSHFlexGrid1.TextMatrix(i, 29)) > 0 Then
                            cst = Val(.MSHFlexGrid1.TextMatrix(i, 25))
                        End If

                        ' Rows with no slot code fall back to the header supplier code st, as in
                        ' the first pass.
                        If Val(cst) = 0 Then

                            cst = st
                        Else
                            cst = cst
                        End If

                        ' A log entry is added for every saved grid row on each supplier
                        ' iteration, so with two suppliers each row appears twice in
                        ' userLogProduct.
                        userLogProduct.Add(New UserLogModel(.MSHFlexGrid1.RowData(i), "", Val(.MSHFlexGrid1.TextMatrix(i, 16)), Val(.MSHFlexGrid1.TextMatrix(i, 21)), "N", 0))

                        ' Without Check11, a row is written only if it has a nonzero code or
                        ' blank-supplier rows were allowed, and only if its code equals y(rr);
                        ' totals come from columns 18 (total), 23 (gross), 20 (tax) and 22
                        ' (discount).
                        If Not .Check11.Checked Then

                            If Val(cst) > 0 Or shdSaveBackYN = True Then
                                If Val(cst) = Val(y(rr)) Then
                                    Call dmFillCompanyOrderDetailRow(ORt, SK_FrmOrder, i, .Text12.Text)
                                    q = Val(q) + 1
                                    tot = Val(tot) + Val(.MSHFlexGrid1.TextMatrix(i, 18))
                                    gros = Val(gros) + Val(.MSHFlexGrid1.TextMatrix(i, 23))
                                    carta = Val(carta) + Val(.MSHFlexGrid1.TextMatrix(i, 20))

                                    prod = Val(prod) + Val(.MSHFlexGrid1.TextMatrix(i, 22))

                                    If rateprdcul = "" Then
                                        rateprdcul = "'" & .MSHFlexGrid1.RowData(i) & "'"
                                    Else
                                        rateprdcul = rateprdcul & ",'" & .MSHFlexGrid1.RowData(i) & "'"
                                    End If
                                End If
                            End If
                        End If
                        ' With Check11 on, only the code match is needed and only the item count
                        ' and total accumulate, so gross, discount and tax stay 0 on the header.
                        If .Check11.Checked = True Then

                            If Val(cst) = Val(y(rr)) Then

                                Call dmFillCompanyOrderDetailRow(ORt, SK_FrmOrder, i, .Text12.Text)
                                q = Val(q) + 1
                                tot = Val(tot) + Val(.MSHFlexGrid1.TextMatrix(i, 18))
                                If rateprdcul = "" Then
                                    rateprdcul = "'" & .MSHFlexGrid1.RowData(i) & "'"
                                Else
                                    rateprdcul = rateprdcul & ",'" & .MSHFlexGrid1.RowData(i) & "'"
                                End If
                            End If
                        End If

                    Next
                    ' A header is written only when at least one detail row matched this supplier.
                    If Val(q) > 0 Then
                        strOrderNo = "Select * From companyorder Where VAl(Sno) = '" & Replace(.Text12.Text, "'", "''") & "'"
                        If Not ORt Is Nothing Then
                            If ORt.State = 1 Then ORt.Close()
                        End If
                        ORt = New ADODB.Recordset
                        ORt.Open(strOrderNo, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                        RecCt = ORt.RecordCount
                        ' A new header gets AddNew and its Sno; an existing one is edited in place
                        ' and saved with UpdateBatch below.
                        If RecCt = 0 Then
                            ORt.AddNew()
                        End If

                        If RecCt = 0 Then
                            ORt.Fields("Sno").Value = .Text12.Text
                        End If
                        ' An empty masked date reads as "//" once spaces are removed, and is
                        ' stored as NULL.
                        If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then
                            ORt.Fields("date").Value = CDate(.MaskEdBox1.Text)
                        Else
                            ORt.Fields("date").Value = DBNull.Value
                        End If
                        If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                            ORt.Fields("saleeffectivedate").Value = CDate(.MaskEdBox2.Text)
                        Else
                            ORt.Fields("saleeffectivedate").Value = DBNull.Value
                        End If


                        ORt.Fields("EntryTime").Value = TimeOfDay

                        ' Pcode is set only without Check11; a filled Text16 overrides the
                        ' supplier code for every order in the loop.
                        If SK_FrmOrder.Check11.Checked = False Then
                            If SK_FrmOrder.Text16.Text = "" Then
                                ORt.Fields("Pcode").Value = Val(y(rr))
                                sCode = Val(y(rr))
                            Else
                                ORt.Fields("Pcode").Value = Val(SK_FrmOrder.Text16.Text)
                                sCode = Val(SK_FrmOrder.Text16.Text)

                            End If
                        End If

                        ' Each checked option overwrites CalculationOn, so rbPurNetRate, tested
                        ' last, wins if more than one is checked.
                        If .Option4.Checked = True Then
                            ORt.Fields("CalculationOn").Value = "Purchaserate"
                        End If
                        If .Option5.Checked = True Then
                            ORt.Fields("CalculationOn").Value = "Salerate"
                        End If
                        If .Option6.Checked = True Then
                            ORt.Fields("CalculationOn").Value = "Mrp"
                        End If
                        If .Option7.Checked = True Then
                            ORt.Fields("CalculationOn").Value = "Instrate"
                        End If
                        If .Option8.Checked = True Then
                            ORt.Fields("CalculationOn").Value = "Traderate"
                        End If

                        If .rbPurNetRate.Checked = True Then
                            ORt.Fields("CalculationOn").Value = "Purchasenetrate"
                        End If


                        ORt.Fields("noofitem").Value = Val(q)
                        ORt.Fields("total").Value = Val(tot)
                        ' gross receives the full other adjustment, while otheradj below receives
                        ' only this supplier's share.
                        ORt.Fields("gross").Value = Val(gros) + Val(.txtOtherAdj.Text)
                        ORt.Fields("proddis").Value = Val(prod)
                        ORt.Fields("prodtax").Value = Val(carta)


                        ' The adjustment is shared in proportion to this order's gross within the
                        ' form gross: with gros 400, txtGross 1000 and txtOtherAdj 50, THI1 is 40
                        ' and AD3 is 20.00. A non-positive adjustment leaves AD3 at 0.
                        AD3 = 0
                        If Val(.txtOtherAdj.Text) > 0 Then
                            THI1 = gros / Val(.txtGross.Text) * 100
                            AD3 = Val(.txtOtherAdj.Text) * THI1 / 100
                        End If
                        ORt.Fields("otheradj").Value = Format(Val(AD3), "#######0.00")

                        SPNO = 0
                        Dim SPNAME As String = String.Empty
                        SPNO = Val(.txtSPNo.Text)

                        ORt.Fields("salespersonno").Value = SPNO
                        ORt.Fields("transport").Value = .txtThrough.Text.Trim()
                        ORt.Fields("lrno").Value = .txtLrNo.Text.Trim()
                        If Replace(.MaskEdBox7.Text, " ", "") <> "//" Then
                            ORt.Fields("lrdate").Value = CDate(.MaskEdBox7.Text)
                        Else
                            ORt.Fields("lrdate").Value = DBNull.Value
                        End If

                        If .Text7.Text.Trim() <> "" Then
                            ORt.Fields("narration").Value = .Text7.Text.Trim()
                        Else
                            ORt.Fields("narration").Value = DBNull.Value
                        End If
                        ORt.Fields("header").Value = .txtHeader.Text.Trim()
                        ORt.Fields("footer").Value = .txtFooter.Text.Trim()
                        If RecCt = 0 Then
                            ORt.Update()
                        Else
                            ORt.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If

                        ' Bill details are linked to the entered number in Text1, not the series
                        ' number in Text12.
                        If .lblinvno.Text.Trim() <> "" Then
                            Sk_SaveCompOrderBilldetails(.Text1.Text, .lblinvno.Text)
                        End If
                        If asMdlXML.UseEMilan Then

                        End If
                        ' strRate keeps the last order number written, which AutoExport receives
                        ' after the loop.
                        strRate = .Text12.Text


                        If ORt.State = 1 Then ORt.Close()

                        ' Except after the last code, a new series number is generated into a
                        ' throwaway TextBox, accepted for companyorder and moved to Text12 for the
                        ' next supplier. The number advances only when an order was written, so a
                        ' supplier with no matching rows leaves it for the next one.
                        If rr <> y.Length - 1 Then
                            Dim txt As New TextBox

                            pmsessgballPOrder.JK_NewMultiSeriesNo_All(txt, "", .MaskEdBox1.Text, .Text5.Text, "companyorder", "sno", "date", False, 0, .Handle.ToInt32, 1)
                            pmsessgballPOrder.JK_AcceptAll(txt.Text, "companyorder", .Handle.ToInt32)
                            .Text12.Text = txt.Text

                        End If
                    End If
                Next

                ' With Check4 on, OrderGenTemp entries for every product written in any order are
                ' flagged as ordered over a date range: MaskEdBox3 to MaskEdBox4, MaskEdBox3 to
                ' the order date if the end is blank, or the order date alone if the start is
                ' blank.
                If .Check4.Checked = True Then
                    If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then
                        If Replace(.MaskEdBox4.Text, " ", "") <> "//" Then
                            ' Dates are formatted month-first for the # date literals in the
                            ' query.
                            Dof = Format(CDate(.MaskEdBox3.Text), "MM/dd/yyyy")
                            dot = Format(CDate(.MaskEdBox4.Text), "MM/dd/yyyy")
                        Else
                            Dof = Format(CDate(.MaskEdBox3.Text), "MM/dd/yyyy")
                            dot = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
                        End If
                    Else
                        Dof = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
                        dot = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
                    End If
                    strExportdate = "Update OrderGenTemp Set Ordered = True Where ODate Between #" & Dof & "# And #" & dot & "# And Val(Pno1) In (" & rateprdcul & ")"
                    If Not ORt Is Nothing Then
                        If ORt.State = 1 Then ORt.Close()
                    End If
                    pms.G_Con.Execute(strExportdate)

                End If
                ' Reached only after the save loop; validation failures skip this and leave the
                ' form as entered.
                Call Sk_PrepareOrderEntryForm(SK_FrmOrder)
                .Text1.Focus()
            End If
        End With

        ' Outside the With block, so this also runs after a validation failure or when no header
        ' was written, with strRate not set by the loop.
        AutoExport.dmCreateOrderFile(strRate, pms.G_Con.ConnectionString)

        ' Clears the locals along with the shared common.rr and common.mm values.
        Dof = Nothing
        dot = Nothing
        common.rr = Nothing
        common.mm = 0
        common.rr = Nothing
        common.mm = 0
        strExportdate = Nothing
        SPNO = Nothing
        THI1 = Nothing
        AD3 = Nothing
        sCode = Nothing
        RecCt = Nothing
        strLastSql = Nothing
        strDelengSql = Nothing
        strOrderNo = Nothing
        rateprdcul = Nothing
        carta = Nothing
        prod = Nothing
        gros = Nothing
        tot = Nothing
        q = Nothing
        rr = Nothing
        strsql = Nothing
        acceptedsnosupl = Nothing
        cst = Nothing
        Sgkey = Nothing
        i = Nothing
        st = Nothing
        Sgkeyacc = Nothing
        ORt = Nothing
        itmR = Nothing
    End Sub
End Module
