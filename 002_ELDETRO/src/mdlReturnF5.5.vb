' Takes the selected line of a sale return grid back into the entry boxes so it can be edited. The
' helper first backs that line's values out of the form's running totals, then copies each cell
' into its matching textbox. It then refreshes the multi-unit list where that applies and removes
' the line's tax detail. Last, it blanks the grid row and puts focus on quantity. The grid, the
' totals and the tax detail are all shared form state, and they are changed in that order.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Module mdlReturnF5

  Public Function Rk_ReturnAddUp(ByVal frmReturnForm As PmsfrmSaleReturn)
    ' Any failing step is skipped and the next one still runs, so a partial update raises no
    ' error.
    On Error Resume Next
    Dim i As Integer
    Dim j As Integer

    i = frmReturnForm.Grid2.CurrentRow.Index

    ' The final loop blanks column 0. A row that has already been taken back therefore exits here,
    ' and its totals are not subtracted twice.
    If frmReturnForm.Grid2.Item(0, i).Value = "" Then
      Exit Function
    End If

    frmReturnForm.txtcindexparticularR.Text = ""
    frmReturnForm.txtcindexparticularR.Text = i
    ' The item count drops by one because this line leaves the grid.
    frmReturnForm.txtitem.Text = Val(frmReturnForm.txtitem.Text) - 1

    ' In MRP mode the gross drops by rate times quantity. For example, rate 50 and quantity 3 take
    ' 150 off a gross of 1000, giving 850. With 100 in txtmrpVG, the balance becomes 750.00.
    If frmReturnForm.rbmrpmr.Checked = True Then
      frmReturnForm.txtmrpGS.Text = Val(frmReturnForm.txtmrpGS.Text) - (Val(frmReturnForm.Grid2.Item(4, i).Value) * Val(frmReturnForm.Grid2.Item(5, i).Value))
      frmReturnForm.txtbal.Text = Format(Val(frmReturnForm.txtmrpGS.Text) - Val(frmReturnForm.txtmrpVG.Text), "########0.00")
      frmReturnForm.txtcamt.Text = Val(frmReturnForm.txtbal.Text)
    Else
      frmReturnForm.txtbal.Text = 0
      frmReturnForm.txtamount.Text = Format(Val(frmReturnForm.txtamount.Text) - Val(frmReturnForm.Grid2.Item(10, i).Value), "#########0.00")
      frmReturnForm.txtptax.Text = Format(Val(frmReturnForm.txtptax.Text) - Val(frmReturnForm.Grid2.Item(20, i).Value), "#########0.00")
      frmReturnForm.txtpdisc.Text = Format(Val(frmReturnForm.txtpdisc.Text) - Val(frmReturnForm.Grid2.Item(21, i).Value), "#########0.00")
      frmReturnForm.txtcamt.Text = Val(frmReturnForm.txtamount.Text) + Val(frmReturnForm.txtptax.Text) - Val(frmReturnForm.txtpdisc.Text)
    End If

    ' A DBNull cell leaves its textbox holding the earlier value rather than clearing it.
    If Not IsDBNull(frmReturnForm.Grid2.Item(0, i).Value) Then frmReturnForm.txtprod.Text = frmReturnForm.Grid2.Item(0, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(1, i).Value) Then frmReturnForm.txtdescriptionNo.Text = frmReturnForm.Grid2.Item(1, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(2, i).Value) Then frmReturnForm.txtdescription.Text = frmReturnForm.Grid2.Item(2, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(3, i).Value) Then frmReturnForm.txtbatch.Text = frmReturnForm.Grid2.Item(3, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(4, i).Value) Then frmReturnForm.txtmrp.Text = frmReturnForm.Grid2.Item(4, i).Value
    ' Quantity and free are passed through Val, so a non-numeric cell becomes 0.
    If Not IsDBNull(frmReturnForm.Grid2.Item(5, i).Value) Then
      frmReturnForm.txtqty.Text = Val(frmReturnForm.Grid2.Item(5, i).Value)
    End If
    If Not IsDBNull(frmReturnForm.Grid2.Item(6, i).Value) Then
      frmReturnForm.txtfree.Text = Val(frmReturnForm.Grid2.Item(6, i).Value)
    End If
    If Not IsDBNull(frmReturnForm.Grid2.Item(7, i).Value) Then frmReturnForm.txtschm.Text = frmReturnForm.Grid2.Item(7, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(8, i).Value) Then frmReturnForm.txtcrate.Text = frmReturnForm.Grid2.Item(8, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(9, i).Value) Then frmReturnForm.txtdisc.Text = frmReturnForm.Grid2.Item(9, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(10, i).Value) Then frmReturnForm.txtamt.Text = frmReturnForm.Grid2.Item(10, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(11, i).Value) Then frmReturnForm.txtinvrate.Text = frmReturnForm.Grid2.Item(11, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(12, i).Value) Then frmReturnForm.MaskedTextBox1.Text = frmReturnForm.Grid2.Item(12, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(13, i).Value) Then frmReturnForm.txttax.Text = frmReturnForm.Grid2.Item(13, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(14, i).Value) Then frmReturnForm.txtbatchtp.Text = frmReturnForm.Grid2.Item(14, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(15, i).Value) Then frmReturnForm.txtnrate.Text = frmReturnForm.Grid2.Item(15, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(16, i).Value) Then frmReturnForm.txtnamt.Text = frmReturnForm.Grid2.Item(16, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(17, i).Value) Then frmReturnForm.txtgodown.Text = frmReturnForm.Grid2.Item(17, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(18, i).Value) Then frmReturnForm.txtsman.Text = frmReturnForm.Grid2.Item(18, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(19, i).Value) Then frmReturnForm.txtsmanNo.Text = frmReturnForm.Grid2.Item(19, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(20, i).Value) Then frmReturnForm.Text69.Text = frmReturnForm.Grid2.Item(20, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(21, i).Value) Then frmReturnForm.Text73.Text = frmReturnForm.Grid2.Item(21, i).Value
    If Not IsDBNull(frmReturnForm.Grid2.Item(22, i).Value) Then frmReturnForm.txtProdPosR.Text = frmReturnForm.Grid2.Item(22, i).Value

    ' This call reads columns 1, 22 and 3 of the row. It must run before the clearing loop blanks
    ' column 3.
    If pms.sectorId = 5 Or frmReturnForm.useMultiUnit = 1 Then
      Dim objMultiUnit As New pmsClsMultiUnit_UC
      Call objMultiUnit.dmAddUpMultiUnitList(frmReturnForm.PmsUCMultiUnit1, frmReturnForm.txtqty, frmReturnForm.dtMUnitF5, frmReturnForm.Grid2.Item(1, i).Value, frmReturnForm.Grid2.Item(22, i).Value, frmReturnForm.Grid2.Item(3, i).Value, Val(frmReturnForm.lblUnitNo.Text), frmReturnForm.txtStripBoxLocation, False, frmReturnForm.txtpack.Text, False, frmReturnForm.txtfree.Name, frmReturnForm.txtmrp.Name, frmReturnForm.txtqty.Name, frmReturnForm.txtMUnitShow)
    End If

    ' The tax detail entry is found by the line position that was just copied from column 22.
    Call pmsSetTaxDetails_Remove_Account(frmReturnForm.pmsFrmTaxDetail_RETURN, frmReturnForm.txtProdPosR.Text)

    ' Columns 1 and 22 are kept while every other cell is blanked. The row itself stays in the
    ' grid.
    For j = 0 To 22
      If j <> 1 And j <> 22 Then frmReturnForm.Grid2.Item(j, i).Value = ""
    Next
    frmReturnForm.txtqty.Focus()
  End Function
End Module
