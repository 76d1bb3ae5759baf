' Deletes the selected product row of a form's list grid after a Yes/No prompt, reaching the form
' late-bound through an Object parameter. The row's quantities are read first, then every cell is
' blanked except columns 23, 24 and 60, and column 60 is set to "D" so the row stays in the grid
' as a deleted entry. The multi-unit list and the form's running totals are then updated.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Imports System.Data.SqlClient

Partial Module Module1101

    Public Sub ToutListProdDelete(ByRef asFrm As Object)
        ' A failing late-bound call is skipped and the next line still runs.
        On Error Resume Next
        Dim Rsi As Integer
        Dim i As Integer, j As Integer
        Dim Value As Double
        Dim Value1 As Double
        Dim DCol As Integer


        Dim dbRowCnt As Integer
        Dim dbQty As Double
        Dim dpQty As Double
        Dim dbCratesQty As Double
        Dim dbNosQty As Double
        Dim dbLooseQty As Double
        Dim dbWeightKgs As Double
        Dim dbWeighQtl As Double


        Rsi = asFrm.ListGrid.Row

        Dim something As Object
        something = MsgBox("Are You Sure !!!", MsgBoxStyle.YesNo)
        If something = vbNo Then
            asFrm.ListGrid.BringToFront()
            asFrm.ListGrid.Focus()
            Exit Sub
        End If

        DCol = 0

        ' A row whose first cell is blank holds no product, so nothing is cleared or subtracted.
        If asFrm.ListGrid.get_TextMatrix(Rsi, 0).ToString.Trim.Length > 0 Then
            dbQty = 0
            dpQty = 0
            dbCratesQty = 0
            dbNosQty = 0
            dbLooseQty = 0
            dbWeightKgs = 0
            dbWeighQtl = 0
            ' Values are captured before the loop below blanks the row, and Val turns non-numeric
            ' text into 0.
            dbQty = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 8))
            Value = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 16))
            dbCratesQty = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 26))
            dbNosQty = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 14))
            dbLooseQty = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 13))
            dbWeightKgs = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 25))

            Value1 = Val(asFrm.ListGrid.get_TextMatrix(Rsi, 27)) * Val(asFrm.ListGrid.get_TextMatrix(Rsi, 4))

            For i = 0 To asFrm.ListGrid.get_Cols() - 1
                ' Columns 23 and 24 are kept because they are passed to the multi-unit rebuild
                ' below, and column 60 holds the row's status flag.
                If i = 23 Or i = 24 Or i = 60 Then
                    GoTo NEXTR
                End If
                asFrm.ListGrid.set_TextMatrix(Rsi, i, "")
NEXTR:
            Next

            asFrm.ListGrid.set_TextMatrix(Rsi, 60, "D")

            Dim obj As New pmsClsMultiUnit_UC
            obj.dmAddUpMultiUnitList(asFrm.PmsUCMultiUnit1, asFrm.Text23, asFrm.dtMUnitTout, asFrm.ListGrid.get_TextMatrix(Rsi, 23), asFrm.ListGrid.get_TextMatrix(Rsi, 24), asFrm.ListGrid.get_TextMatrix(Rsi, 1), Val(asFrm.lblUnitNo.Text), asFrm.txtStripBoxLocation, True, "", True, Nothing, "", "", Nothing)

            asFrm.Text20.Text = Sk_Mod_Req_Globalfunction.asCountValidRowForInvoice(asFrm.ListGrid)
            asFrm.Text12.Text = Val(asFrm.Text12.Text) - dbQty
            asFrm.Text40.Text = Val(asFrm.Text40.Text) - dpQty
            ' The four counts come off the same total in turn, so 100 less 2, 3, 1 and 4 gives 90.
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dbCratesQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dbNosQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dbLooseQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dbWeightKgs
            asFrm.Text79.Text = Val(asFrm.Text79.Text) - dbWeighQtl

            dbRowCnt = asFrm.ListGrid.Rows
            asFrm.ListGrid.BringToFront()
            asFrm.ListGrid.Focus()

            asFrm.Text10.Text = ""
            asFrm.Text15.Text = ""
            Call TotalQtyCalList_Grid(3, asFrm.Label19, asFrm.ListGrid, dmTransferOutShowTotalCase)
            ' Reselects the deleted row's position after the totals are recalculated.
            asFrm.ListGrid.Row = Rsi
        End If

    End Sub

End Module
