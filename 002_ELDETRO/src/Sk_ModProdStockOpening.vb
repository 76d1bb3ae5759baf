' Saves one opening-stock entry from the product stock opening form and echoes it into the form's
' grid. The routine checks that a product name and batch are present and that the product-batch
' pair is not already recorded. It then lets the stock modification routine run before adding a
' row to Prodstockopening. Quantity and rate fields are filled differently depending on
' asProjectType. The same values are appended as a new grid row, the total label is refreshed and
' every input is cleared for the next entry.
#Region "Imports"

Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.VisualBasic.ControlChars

#End Region

Partial Module SK_ModProdStockOpening

    Public Sub Sk_AcceptProdStockOpening(ByRef rKFrm As Sk_FrmProdStockOpening)
        ' Any runtime error resumes at the statement after the one that failed. A failure while
        ' opening or updating the recordset therefore still lets the grid row and the field
        ' clearing run.
        On Error GoTo err_Renamed
        Dim Id As Integer
        Dim recCount As Integer
        Dim I As Integer
        Dim M_TransCounter As Integer
        Dim SSQL As String = String.Empty
        Dim relno As Integer

        Dim NewI As Integer

        Dim A_Qty As Double
        Dim one As Integer

        Dim rs As ADODB.Recordset


        With rKFrm
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Product Name ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Batchno ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' The duplicate check uses the hidden product number in Text11 rather than the
            ' displayed name in Text1, together with the raw batch text.
            If Sk_DuplicateProdstockOpening(.Text11.Text, .Text2.Text) = True Then
                MsgBox("Duplicate Product Batch Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' Runs before the new opening row is written, so it works on the stock as it stood
            ' before this entry.
            Sk_ModifyStockForProdStockOpening(rKFrm)

            ' 01-Feb-2011
            rs = New ADODB.Recordset
            Dim sBatch As String = .Text2.Text.Trim.Replace("'", "''")
            ' Single quotes are doubled in both values so a batch such as O'1 stays inside its SQL
            ' literal. The filtered rows are only opened here; AddNew below always appends a fresh
            ' record whatever the query matched.
            SSQL = "Select * from Prodstockopening Where Val(Pno1) = '" & .Text11.Text.Replace("'", "''") & "' And " & _
                   " Trim(batchno) = '" & sBatch & "'"
            rs.Open(SSQL, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            rs.AddNew()
            rs.Fields("Pno1").Value = .Text11.Text.Trim
            If .Text2.Text.Trim <> "" Then
                rs.Fields("Batchno").Value = .Text2.Text.Trim
            End If

            ' An untouched month-year mask reads "  /    ", which collapses to "/" once spaces are
            ' removed, so a null expiry date is stored instead of a partial string.
            If Replace(.MaskEdBox1.Text, " ", "") <> "/" Then
                rs.Fields("Expdate").Value = .MaskEdBox1.Text
            Else
                rs.Fields("Expdate").Value = DBNull.Value
            End If

            If asProjectType = "PMSR" Then
                rs.Fields("Quantitystrip").Value = Val(.Text3.Text)
                rs.Fields("Quantitytab").Value = Val(.Text4.Text)

                ' 01-Feb-2010
                A_Qty = SK_GetProdStockOpeningQty(Val(.Text3.Text), Val(.Text4.Text), Val(.Text11.Text), Val(.Text23.Text), Val(.Text24.Text), 1)
                rs.Fields("Quantity").Value = Val(A_Qty)

                rs.Fields("PRATEWEXCISE").Value = Val(.Text17.Text)

                'Opening Date Added
                If .TxtMaskInvdate.Text <> "" Then
                    ' The opening date is parsed with CDate and stored as dd/MM/yyyy text, so an
                    ' unparseable date raises an error that the handler above skips past.
                    rs.Fields("openingdate").Value = Format(CDate(.TxtMaskInvdate.Text), "dd/MM/yyyy")
                Else
                    rs.Fields("openingdate").Value = DBNull.Value
                End If
                'Rate Updated to Cost :
                rs.Fields("suppcode").Value = Val(.TxtSuplierNo.Text)
                rs.Fields("pinvno").Value = .TxtInvNo.Text.Trim
            Else ' If Not PMSR
                ' 11mar2011
                rs.Fields("Quantity").Value = Val(rs.Fields("Quantity").Value.ToString) + Val(.Text3.Text)
                rs.Fields("quantityfree").Value = Val(rs.Fields("quantityfree").Value.ToString) + Val(.Text4.Text)
                rs.Fields("traderate").Value = Val(.TxtTradeRate.Text)
                rs.Fields("instrate").Value = Val(.TxtInstRate.Text)
            End If

            rs.Fields("Mrp").Value = Val(.Text5.Text)
            rs.Fields("Salerate").Value = Val(.Text6.Text)
            rs.Fields("Purchaserate").Value = Val(.Text7.Text)
            rs.Fields("Netrate").Value = Val(.Text16.Text)

            If .Text8.Text.Trim <> "" Then
                rs.Fields("Scheme").Value = .Text8.Text.Trim
            End If
            rs.Fields("discount").Value = Val(.Text9.Text)
            rs.Fields("Excise").Value = Val(.Text10.Text)
            rs.Fields("godownname").Value = .TxtGodown.Text.Trim

            If one = 0 Then
                rs.Update()
            Else
                rs.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If one = 0 Then
                rs.Update()
            Else
                rs.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If Not rs Is Nothing Then
                rs.Close()
            End If

            ' Rows before the change is the index of the new last row. With a header and 3 data
            ' rows, Rows is 4, the entry goes to row 4 and Rows becomes 5.
            Id = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = Id + 1

            .MSHFlexGrid1.set_TextMatrix(Id, 0, .Text1.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(Id, 1, .Text2.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(Id, 2, Format(.MaskEdBox1.Text, If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))
            .MSHFlexGrid1.set_TextMatrix(Id, 3, Val(.Text3.Text))
            .MSHFlexGrid1.set_TextMatrix(Id, 4, Val(.Text4.Text))
            .MSHFlexGrid1.set_TextMatrix(Id, 5, Val(.Text29.Text)) 'dgt
            .MSHFlexGrid1.set_TextMatrix(Id, 6, Format(Val(.Text5.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 7, Format(Val(.Text6.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 8, Format(Val(.TxtTradeRate.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 9, Format(Val(.TxtInstRate.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 10, Format(Val(.Text7.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 11, .Text8.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(Id, 12, Format(Val(.Text9.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 13, Format(Val(.Text10.Text), "########0.00"))

            .MSHFlexGrid1.set_TextMatrix(Id, 14, Format(Val(.Text16.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(Id, 15, Val(.Text11.Text))
            .MSHFlexGrid1.set_TextMatrix(Id, 16, .TxtGodown.Text.Trim)
            ' Columns 17, 21 and 23 to 25 are left as they are for this row.
            .MSHFlexGrid1.set_TextMatrix(Id, 18, .Text19.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(Id, 19, Val(.TxtPack1.Text))
            .MSHFlexGrid1.set_TextMatrix(Id, 20, Val(.TxtPack2.Text))
            .MSHFlexGrid1.set_TextMatrix(Id, 22, Val(.Text17.Text))
            .MSHFlexGrid1.set_TextMatrix(Id, 26, .TxtSupplier.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(Id, 27, .TxtInvNo.Text.Trim)

            If .TxtMaskInvdate.Text <> "" Then
                .MSHFlexGrid1.set_TextMatrix(Id, 28, Format(.TxtMaskInvdate.Text, "dd/MM/yyyy"))
            Else
                .MSHFlexGrid1.set_TextMatrix(Id, 28, "")
            End If

            .MSHFlexGrid1.set_TextMatrix(Id, 29, Val(.TxtSuplierNo.Text))

            ' Keeps the first row fixed as a header once any data row exists, then repaints each
            ' header cell in the fixed-row colours.
            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
            For NewI = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = NewI
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next NewI
            ' The header row is excluded, so the five-row example above shows TOTAL :4.
            recCount = .MSHFlexGrid1.Rows - 1
            .Label13.Text = "TOTAL :" & Val(recCount)

            ' Check2 is set to Checked and then back to Unchecked at the end, so its state passes
            ' through Checked before settling cleared.
            .Check2.CheckState = System.Windows.Forms.CheckState.Checked
            .Text1.Text = ""
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text11.Text = ""

            .Text16.Text = ""
            .Text17.Text = ""
            .Text19.Text = ""

            ' The mask is removed before blanking and then restored, so the box is emptied without
            ' leftover literal characters. The restored mask follows UseDateInDMY, as the grid's
            ' expiry format does.
            .MaskEdBox1.Mask = ""
            .MaskEdBox1.Text = ""
            .MaskEdBox1.Mask = If(UseDateInDMY = True, "##/##/####", "##/####")

            .Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            .TxtMaskInvdate.Mask = ""
            .TxtMaskInvdate.Text = ""
            .TxtMaskInvdate.Mask = "##/##/####"
            .TxtGodown.Text = ""
            .TxtPack1.Text = ""
            .TxtPack2.Text = ""
            .TxtSupplier.Text = ""
            .TxtInvNo.Text = ""
            .TxtSuplierNo.Text = ""
            .TxtTradeRate.Text = ""
            .TxtInstRate.Text = ""
            .Text1.Focus()
        End With
        recCount = 0
        NewI = 0
        SSQL = Nothing
        Id = 0
        one = 0
        A_Qty = 0
        I = 0
        rs = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

End Module
