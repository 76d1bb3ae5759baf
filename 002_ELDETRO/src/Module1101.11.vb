' Moves a transfer-out item between the item grid and the entry fields. The add-up routine copies
' the selected grid row back into the form's controls so the item can be edited again, then blanks
' the row and recalculates. The delete routine asks for confirmation, then blanks the row and
' recalculates. Both take the current row from ListGrid.Row and treat an empty column 0 as a row
' with no item. Both keep going after errors: a failing statement is skipped and the steps after
' it still run.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Math
Imports PmsEssReportNet4v2
Imports pmsCommonNet4v2

Partial Module Module1101

    ''' <summary>
    ''' Loads the selected grid row into the edit controls and then blanks that row. All columns
    ''' must be read before the row is cleared further down, because the clear wipes what they hold.
    ''' </summary>
    Public Sub TransferOutListProdAddUp(ByRef asFrm As Form1101)
        ' Any failing statement jumps to ErrHandler, which resumes at the next line, so a single
        ' bad cell does not stop the later recalculation steps.
        On Error GoTo ErrHandler

        Dim isCount As Integer
        Dim myIndex As Integer
        Dim icurRow As Integer
        Dim tmpPreviousTot As Object

        ' The row is read once and reused for every column access below.
        icurRow = asFrm.ListGrid.Row
        If asFrm.ListGrid.get_TextMatrix(icurRow, 0).Trim.Length <= 0 Then Exit Sub 'no item data

        'stock update,due to non first edit item stock will not affect
        Dim cummQty As Double = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 4)) + Val(asFrm.ListGrid.get_TextMatrix(icurRow, 5)) + Val(asFrm.ListGrid.get_TextMatrix(icurRow, 6))
        ' The quantity is the sum of columns 4, 5 and 6. For example, 10, 2 and 1 give 13, which
        ' is passed with columns 23 and 1 and the flag 1.
        asUpdateFakeStockQuantity(Val(asFrm.ListGrid.get_TextMatrix(icurRow, 23)), asFrm.ListGrid.get_TextMatrix(icurRow, 1), cummQty, 1)

        ' Keeps the row index as text so the edited item's grid position stays on the form.
        asFrm.Text34.Text = Val(asFrm.ListGrid.Row)
        asFrm.txtProdPos.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 24)
        asFrm.TextPrd.AccessibleDescription = asFrm.ListGrid.get_TextMatrix(icurRow, 23)
        asFrm.TextPrd.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 0)
        asFrm.Text19.Text = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 5))
        asFrm.Textprddetail.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 33)
        asFrm.MaskEdBox2.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 34)

        ' Shows Frame8 only when column 33 has some non-blank text.
        If asFrm.Textprddetail.Text.Trim <> "" Or Len(asFrm.Textprddetail.Text.Trim) <> 0 Then
            asFrm.Frame8.Visible = True
        Else
            asFrm.Frame8.Visible = False
        End If
        asFrm.Text13.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 1)
        asFrm.Text23.Text = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 4))
        asFrm.Text8.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 3)
        asFrm.Text8.Tag = asFrm.Text8.Text
        asFrm.txtCommon(2).Text = asFrm.Text8.Text
        asFrm.txtCommon(2).Tag = 1
        asFrm.Text54.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 10)
        asFrm.Text55.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 11)
        asFrm.Text9.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 8)

        ' With multi-discount on, column 17 takes priority over column 7 as the discount text,
        ' unless column 17 is empty.
        If GetParameterDataTable("multidiscount") <> 0 Then
            If asFrm.ListGrid.get_TextMatrix(icurRow, 17).Trim.Length > 0 Then
                tmpPreviousTot = Val(asFrm.Text32.Text)
                ' Splits a compound discount at the first "+". For "5+2", myIndex is 2, so Text222
                ' gets "5" and Text223 gets "2". Without a "+", both boxes keep their earlier
                ' contents.
                myIndex = InStr(asFrm.ListGrid.get_TextMatrix(icurRow, 17), "+")
                If myIndex > 0 Then
                    asFrm.Text222.Text = Mid(asFrm.ListGrid.get_TextMatrix(icurRow, 17), 1, myIndex - 1)
                    asFrm.Text223.Text = Mid(asFrm.ListGrid.get_TextMatrix(icurRow, 17), myIndex + 1)
                End If

                asFrm.Text32.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 17)
            Else
                asFrm.Text32.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 7)
            End If
        Else
            asFrm.Text32.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 7)
        End If
        asFrm.Text27.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 12)
        asFrm.Text1.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 17)
        asFrm.Text56.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 13)
        asFrm.Text33.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 14)
        asFrm.Combo10.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 9)
        asFrm.Combo15.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 15)
        asFrm.Text35.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 16)
        asFrm.Text43.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 2)
        asFrm.Text45.Text = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 6))
        asFrm.Text28.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 22)
        asFrm.Text42.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 21)
        asFrm.Text41.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 18)
        asFrm.Text57.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 19)
        asFrm.Text51.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 20)
        asFrm.Text51.Tag = asFrm.ListGrid.get_TextMatrix(icurRow, 41)

        ' Uses the rate, the tax choice in Combo10 and Text43 just loaded from the row, so it must
        ' run after those assignments.
        asFrm.Label300.Text = Sk_RateWithTax(Val(asFrm.Text8.Text), asFrm.Combo10.Text, Val(asFrm.Text43.Text))

        asFrm.txtRsQty.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 28)
        asFrm.txtDisAmt.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 25)

        asFrm.Text224.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 30)
        asFrm.Text225.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 31)

        asFrm.lblProductOrigine.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 36)
        asFrm.lblPackNo.Text = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 32))
        asFrm.txtBatchToPrint2.Text = asFrm.ListGrid.get_TextMatrix(icurRow, 40)

        asFrm.txtCommon(6).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 43)
        asFrm.txtCommon(6).Tag = asFrm.ListGrid.get_TextMatrix(icurRow, 44)

        asSetTOUTPolDari(asFrm, asFrm.ListGrid.get_TextMatrix(icurRow, 42))

        ' Holds the same three-column total as cummQty.
        pms.tmodiqty = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 4)) + Val(asFrm.ListGrid.get_TextMatrix(icurRow, 5)) + Val(asFrm.ListGrid.get_TextMatrix(icurRow, 6))

        ' In both branches txtCommon(6) ends up with columns 46/47 or with empty text, replacing
        ' the values loaded from columns 43 and 44 above.
        If GetParameterDataTable("multidiscount") <> 0 Then
            asFrm.pnlMultiDisc.Visible = True
            asFrm.pnlDiscConv.Visible = True
            asFrm.txtCommon(6).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 46)
            asFrm.txtCommon(6).Tag = asFrm.ListGrid.get_TextMatrix(icurRow, 47)
            asFrm.txtDiscCommon(4).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 48)
            asFrm.txtDiscCommon(12).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 49)
            asFrm.txtDiscCommon(5).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 50)
            asFrm.txtDiscCommon(13).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 51)
            asFrm.txtDiscCommon(6).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 52)
            asFrm.txtDiscCommon(14).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 53)
            asFrm.txtDiscCommon(7).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 54)
            asFrm.txtDiscCommon(15).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 55)

            asFrm.txtDiscCommon(0).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 56)
            asFrm.txtDiscCommon(1).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 57)
            asFrm.txtDiscCommon(2).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 58)
            asFrm.txtDiscCommon(3).Text = asFrm.ListGrid.get_TextMatrix(icurRow, 59)

        Else
            asFrm.pnlMultiDisc.Visible = False
            asFrm.pnlDiscConv.Visible = False
            asFrm.txtCommon(6).Text = ""
            asFrm.txtCommon(6).Tag = ""
            asFrm.txtDiscCommon(4).Text = ""
            asFrm.txtDiscCommon(12).Text = ""
            asFrm.txtDiscCommon(5).Text = ""
            asFrm.txtDiscCommon(13).Text = ""
            asFrm.txtDiscCommon(6).Text = ""
            asFrm.txtDiscCommon(14).Text = ""
            asFrm.txtDiscCommon(7).Text = ""
            asFrm.txtDiscCommon(15).Text = ""
            asFrm.txtDiscCommon(0).Text = ""
            asFrm.txtDiscCommon(1).Text = ""
            asFrm.txtDiscCommon(2).Text = ""
            asFrm.txtDiscCommon(3).Text = ""
        End If
        asFrm.Text10.Text = ""
        asFrm.Text14.Text = ""

        ' The excise value from column 27 is loaded only while its box is shown.
        If asFrm.txtExcise.Visible = True Then asFrm.txtExcise.Text = Val(asFrm.ListGrid.get_TextMatrix(icurRow, 27))

        Dim tmpSalesPerson As String = String.Empty
        ' Mode 2 shows the sales person as column 37 (trimmed), a space, then column 38. A blank
        ' column 37 leaves Combo17 unchanged.
        If GetParameterDataTable("showtoutsalesperson") = 2 Then  'with code
            If Trim(asFrm.ListGrid.get_TextMatrix(icurRow, 37)) <> "" Then
                tmpSalesPerson = Trim(asFrm.ListGrid.get_TextMatrix(icurRow, 37)) & " " & asFrm.ListGrid.get_TextMatrix(icurRow, 38)
                asFrm.Combo17.Text = tmpSalesPerson
            End If
        End If

        ' Blanks every column except 23, 24 and 60. This lets the position, the key from column 23
        ' and the row status still be read below after the item data is gone.
        For isCount = 0 To asFrm.ListGrid.Cols - 1
            If isCount = 23 Or isCount = 24 Or isCount = 60 Then
            Else
                asFrm.ListGrid.set_TextMatrix(icurRow, isCount, "")
            End If
        Next

        ' In modify mode, a row whose status in column 60 is blank or "M" is marked "D". Any other
        ' status is left as it is.
        If asFrm.Command2.Text = "&Modify" Then
            If asFrm.ListGrid.get_TextMatrix(icurRow, 60).ToString.Trim = "" Or asFrm.ListGrid.get_TextMatrix(icurRow, 60).ToString.Trim = "M" Then
                asFrm.ListGrid.set_TextMatrix(icurRow, 60, "D")
            End If
        End If

        ' Multi-unit lists are refreshed only for sector 5 or when the form uses multiple units.
        If pms.sectorId = 5 Or asFrm.useMultiUnit = 1 Then
            Dim pmsClsMultiUnit As New pmsClsMultiUnit_UC
            pmsClsMultiUnit.dmAddUpMultiUnitList(asFrm.PmsUCMultiUnit1, asFrm.Text23, asFrm.dtMUnitTout, asFrm.ListGrid.get_TextMatrix(icurRow, 23), asFrm.ListGrid.get_TextMatrix(icurRow, 24), asFrm.ListGrid.get_TextMatrix(icurRow, 1), Val(asFrm.lblUnitNo.Text), asFrm.txtStripBoxLocation, False, asFrm.Text51.Text, True, asFrm.Text19.Name, "", "", asFrm.txtMUnitShow)
        End If

        ' CInt on an empty txtProdPos raises an error. The handler skips this line and the
        ' recalculation that follows still runs.
        pmsSetTaxDetails_Remove_Account(asFrm.pmsFrmTaxDetail_TOUT, CInt(asFrm.txtProdPos.Text))
        ' The totals are recalculated after the clear, so the blanked row no longer counts.
        asCalculateListGridItemForTout(asFrm)

        ' Focus goes to the rate box when the rate-stop option is set, and otherwise to the
        ' quantity box.
        If GetParameterDataTable("tstoponrate") = True Then  'on rate
            asFrm.Text8.Focus()
        Else
            asFrm.Text23.Focus()
        End If

        ' Totals are refreshed in a fixed order: grid quantity label, tax classification, then
        ' document total.
        TotalQtyCalList_Grid(3, asFrm.Label19, asFrm.ListGrid, dmTransferOutShowTotalCase)
        TOutTaxClassification(asFrm)
        TransferOutCalTotal(asFrm)

        tmpSalesPerson = Nothing
        isCount = Nothing
        myIndex = Nothing
        tmpPreviousTot = Nothing
        cummQty = Nothing
        icurRow = Nothing
        Exit Sub
ErrHandler:
        ' Resume Next continues just after the failing statement instead of leaving the routine.
        Resume Next
    End Sub
    ''' <summary>
    ''' Removes the selected item after a Yes/No confirmation, and unlike the add-up routine it
    ''' leaves no column of the row intact.
    ''' </summary>
    Public Sub TransferOutListProdDelete(ByRef asFrm As Form1101)
        ' Errors are ignored statement by statement for the whole routine.
        On Error Resume Next
        Dim isCount As Integer
        Dim myIndex As Integer
        Dim iReturn As MsgBoxResult

        iReturn = MsgBox("Are You Sure !!!", vbYesNo)
        ' The row is read after the dialog closes, so it is whatever row is current at that
        ' moment.
        myIndex = asFrm.ListGrid.Row

        ' Declining sends the grid behind the other controls and gives it focus, leaving the row
        ' unchanged.
        If iReturn = vbNo Then
            asFrm.ListGrid.SendToBack()
            asFrm.ListGrid.Focus()
            Exit Sub
        End If

        ' An empty row exits without sending the grid back.
        If asFrm.ListGrid.get_TextMatrix(myIndex, 0).Trim.Length <= 0 Then Exit Sub 'no item data

        ' Clears every column, including 23, 24 and 60, so no status marker stays on the row.
        For isCount = 0 To asFrm.ListGrid.Cols - 1
            asFrm.ListGrid.set_TextMatrix(myIndex, isCount, "")
        Next
        asFrm.Text10.Text = ""
        asFrm.Text15.Text = ""

        ' The totals are recalculated once the row is blank, so the deleted item drops out of
        ' them.
        asCalculateListGridItemForTout(asFrm)

        asFrm.ListGrid.SendToBack()
        asFrm.ListGrid.Focus()

        isCount = Nothing
        myIndex = Nothing
        iReturn = Nothing
    End Sub
End Module
