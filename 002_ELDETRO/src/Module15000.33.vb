Option Strict Off
Option Explicit On

Partial Module Module15000

    ' The grid row as it was when taken into the entry boxes for editing (row index, then its cells).
    Private PurGridEditRow As Integer = -1
    Private PurGridEditCells() As String

    Public Sub CapturePurGridEditSnapshot(ByVal frmpur As Object, ByVal curIndex As Object)
        On Error Resume Next
        Dim g As Object = frmpur.MSHFlexItemList
        PurGridEditRow = Val(curIndex)
        ReDim PurGridEditCells(g.Cols - 1)
        For k As Integer = 0 To g.Cols - 1
            PurGridEditCells(k) = g.get_TextMatrix(PurGridEditRow, k)
        Next
    End Sub

    Public Sub ClearPurGridEditSnapshot()
        PurGridEditRow = -1
        PurGridEditCells = Nothing
    End Sub

    ' Bill total: gross and taxes less discount, plus freight and other adjustment, rounded as RoundedValuePur says.
    Public Sub PurchaseCalcTotal1(ByVal frmpur As Object)
        On Error Resume Next
        Dim b, c, f As Double
        f = Val(frmpur.Text12.Text) + Val(frmpur.Text42.Text) + Val(frmpur.Text63.Text) + Val(frmpur.Text189.Text) - Val(frmpur.Text43.Text)
        If Val(frmpur.Text15.Text) <> 0 Then
            c = Val(frmpur.Text45.Text) * Val(frmpur.Text15.Text) / 100
            frmpur.Text10.Text = Format(c, "########0.00")
        Else
            c = Val(frmpur.Text10.Text)
        End If
        b = f - c + Val(frmpur.Text25.Text) + Val(frmpur.Text44.Text)
        Dim md As Integer = Val(GetParameterDataTable("RoundedValuepur", False, 0))
        If md = 0 Then
            frmpur.Text14.Text = Format(RoundT(b, "RoundedValuePur") + Val(frmpur.Text46.Text), "########0.00")
        Else
            frmpur.Text46.Text = Format(RoundT(b, "RoundedValuePur") - b, "########0.00")
            frmpur.Text14.Text = Format(RoundT(b, "RoundedValuePur"), "########0.00")
        End If
    End Sub

    Public Sub pmsPurchasePartyDetailFill(ByVal frmpur As Object, ByVal pcode As Object)
        On Error Resume Next
        ' pms.Mytable3 stands on the supplier found by pcode.
        frmpur.Label23(12).Text = pms.Mytable3.Fields("bstno").Value.ToString.Trim
        frmpur.Label23(14).Text = pms.Mytable3.Fields("state").Value.ToString.Trim
        frmpur.Label23(15).Text = pms.Mytable3.Fields("STATECODE").Value.ToString.Trim
    End Sub

    ' The first of the named columns that the row holds, as a number (0 when none).
    Function dmImportNumber(ByVal r As DataRow, ByVal names() As String) As Double
        For Each n As String In names
            If r.Table.Columns.Contains(n) Then
                If IsDBNull(r(n)) Then Return 0
                Return Val(r(n).ToString)
            End If
        Next
        Return 0
    End Function

    Private Function dmImportText(ByVal r As DataRow, ByVal n As String) As String
        If r.Table.Columns.Contains(n) AndAlso Not IsDBNull(r(n)) Then Return r(n).ToString.Trim
        Return ""
    End Function

    ' Puts one imported purchasedetail row into the item entry boxes, as if typed.
    Sub dmPrepareImportedPurchaseRowForManualCalculation(ByVal frmpur As Object, ByVal r As DataRow)
        On Error Resume Next
        Dim pno As Integer = dmImportNumber(r, New String() {"pno1"})
        curIndex = ""
        frmpur.TextPrd.AccessibleDescription = pno.ToString
        frmpur.TextPrd.Text = ""
        Using cn As New OleDb.OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim cmd As New OleDb.OleDbCommand("select pname from product where pno1=?", cn)
            cmd.Parameters.AddWithValue("?", pno)
            frmpur.TextPrd.Text = Convert.ToString(cmd.ExecuteScalar())
        End Using
        Dim qty As Double = dmImportNumber(r, New String() {"qtybilled"})
        Dim rate As Double = dmImportNumber(r, New String() {"purchaserate"})
        frmpur.Text13.Text = dmImportText(r, "batchno")
        frmpur.Text23.Text = Format(dmImportNumber(r, New String() {"mrp"}), "########0.00")
        frmpur.Text8.Text = rate
        frmpur.Text22.Text = qty
        frmpur.Text21.Text = dmImportNumber(r, New String() {"qtyfree"})
        frmpur.Text37.Text = dmImportNumber(r, New String() {"discountper"})
        frmpur.Text36.Text = Format(dmImportNumber(r, New String() {"discountamount"}), "########0.00")
        frmpur.Text1.Text = dmImportNumber(r, New String() {"qtyrepl"})
        frmpur.Text9.Text = Format(rate * qty, "########0.00")
        Dim ed As String = dmImportText(r, "expdate")
        If IsDate(ed) Then frmpur.Text3.Text = Format(CDate(ed), "MM/yy")
        Dim md As String = dmImportText(r, "mfgdate")
        If IsDate(md) Then frmpur.MaskEdBox2.Text = Format(CDate(md), "MM/yy")
        frmpur.Combo10.Text = dmImportText(r, "taxper")
        frmpur.Text4.Text = dmImportNumber(r, New String() {"traderate"})
        frmpur.Text18.Text = dmImportNumber(r, New String() {"salerate"})
        frmpur.Text16.Text = dmImportNumber(r, New String() {"instrate"})
        frmpur.Text38.Text = dmImportNumber(r, New String() {"Netrate"})
        frmpur.Text41.Text = dmImportNumber(r, New String() {"netamount"})
        frmpur.Text35.Text = dmImportNumber(r, New String() {"tax"})
        frmpur.Text19.Text = dmImportText(r, "scheme")
        frmpur.Text24.Text = dmImportText(r, "packing")
        frmpur.Text2.Text = dmImportNumber(r, New String() {"actualrate"})
        frmpur.Combo7.Text = dmImportText(r, "GodownName")
        frmpur.txtBatchTo.Text = dmImportText(r, "batchtoprint")
    End Sub

    ' Adds the row in the entry boxes to the item grid the way Accept does.
    Sub dmAddImportedPurchaseRowThroughManualFlow(ByVal frmpur As Object)
        On Error Resume Next
        curIndex = ""
        dm_AddProductItemInGrid(frmpur)
    End Sub

    Sub dmClearImportedPurchaseRowControls(ByVal frmpur As Object)
        On Error Resume Next
        For Each n As String In New String() {"TextPrd", "Text13", "Text23", "Text8", "Text22", "Text21", "Text37", "Text36", "Text1", "Text9", "Text3", "MaskEdBox2", "Combo10", "Text4", "Text18", "Text16", "Text38", "Text41", "Text35", "Text19", "Text24", "Text2", "Combo7", "txtBatchTo"}
            CallByName(frmpur, n, CallType.Get).Text = ""
        Next
        frmpur.TextPrd.AccessibleDescription = ""
        curIndex = ""
    End Sub

    ' Warns when the calculated bill total differs from the total in the file.
    Sub dmValidateImportedPurchaseTotals(ByVal frmpur As Object, ByVal dtPur As DataTable)
        On Error Resume Next
        If dtPur.Rows.Count = 0 Then Exit Sub
        Dim fileTotal As Double = dmImportNumber(dtPur.Rows(0), New String() {"total", "invamt"})
        Dim diff As Double = Val(frmpur.Text14.Text) - fileTotal
        If Math.Abs(diff) >= 1 Then
            MsgBox("Bill total " & Format(Val(frmpur.Text14.Text), "########0.00") & " differs from the imported total " & Format(fileTotal, "########0.00") & " by " & Format(diff, "########0.00") & ".", MsgBoxStyle.Exclamation)
        End If
    End Sub

End Module
