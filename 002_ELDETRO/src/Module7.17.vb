' Deletes the selected line of a distribution invoice grid after a yes/no prompt and rolls back
' the form totals. The routine reads the row's quantities and discount first, then hands columns
' 1, 23 and 24 to the multi-unit list update. It then blanks the row but keeps columns 23, 24 and
' 59, flags it as deleted, and drops its tax entry. Last, it recounts valid rows, subtracts the
' saved values from the total boxes and refreshes the total-case label.
Imports PmsUserRightsNet4v2
Imports pmsFrmUserRights = PmsUserRightsNet4v2.pmsFrmUserRights
Imports System.Web.Services
Imports PMSWNET.ftxFormIt
Imports PMSWNET.FormDialog
Imports System.IO.Compression.FileSystem
Imports System.Data.OleDb
Imports System.IO.StringWriter
Imports System.Web
Imports System.Security
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.IO.Compression
Partial Module Module7
    ''' <summary>
    ''' asFrm is late-bound, so a missing member fails only at run time, and On Error Resume Next
    ''' then skips the failing step and carries on with the rest.
    ''' </summary>
    Public Sub DistributionListProdDelete(ByRef asFrm As Object)
        On Error Resume Next
        Dim i, j As Integer
        Dim dBeforTaxAmt As Double, dPrevQty As Double
        Dim lLastRow As Integer

        lLastRow = asFrm.ListGrid.Row
        Dim lRes As System.Windows.Forms.DialogResult
        lRes = New System.Windows.Forms.DialogResult
        lRes = MessageBox.Show("Are You Sure !!!", "", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)

        ' Answering No returns focus to the grid and leaves the row and totals unchanged.
        If lRes = Windows.Forms.DialogResult.No Then
            asFrm.ListGrid.BringToFront()
            asFrm.ListGrid.Focus()
            Exit Sub
        End If

        ' A blank column 0 means the row is empty or already cleared, so nothing is done. This
        ' keeps a second delete of the same row from subtracting its totals twice.
        If asFrm.ListGrid.get_TextMatrix(lLastRow, 0).ToString.Trim.Length > 0 Then

            Dim dCurQty, dQty, dblSaleFreeQty, dblPurQty, dblPurFreeQty, dExDiscount, dTaxAmt As Double
            dCurQty = 0
            dQty = 0
            dblSaleFreeQty = 0
            dblPurQty = 0
            dblPurFreeQty = 0
            dExDiscount = 0
            dTaxAmt = 0
            ' Val turns blank or non-numeric cells into 0, so missing values subtract nothing from
            ' the totals.
            dCurQty = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 8))  'Qty
            dPrevQty = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 16))  'Prev Qty
            dblSaleFreeQty = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 26))

            'ADD START 20171214
            dblPurQty = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 14))
            dblPurFreeQty = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 13))
            'ADD END   20171214

            dExDiscount = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 25))
            Dim dExAddReduc As Double = Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 27))
            dBeforTaxAmt = dExAddReduc * Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 4))

            Dim dmUnitCalc As New pmsClsMultiUnit_UC
            ' This must run before the clearing loop, because it reads columns 1, 23 and 24 of the
            ' row and column 1 is blanked below.
            dmUnitCalc.dmAddUpMultiUnitList(asFrm.PmsUCMultiUnit1, asFrm.Text23, asFrm.dtMUnitSale, _
                                           asFrm.ListGrid.get_TextMatrix(lLastRow, 23), _
                                           asFrm.ListGrid.get_TextMatrix(lLastRow, 24), _
                                           asFrm.ListGrid.get_TextMatrix(lLastRow, 1), _
                                           asFrm.lblUnitNo.Text, _
                                           asFrm._txtCommon_4, True, asFrm.lblPack.Text)


            ' Every cell except 23, 24 and 59 is blanked, so the row keeps its keys and can carry
            ' the delete flag.
            For j = 0 To asFrm.ListGrid.get_Cols() - 1
                If j = 23 Or j = 24 Or j = 59 Then GoTo NextFld
                asFrm.ListGrid.set_TextMatrix(lLastRow, j, "")
NextFld:
            Next

            ' "D" in column 59 marks the row as deleted while it stays in the grid.
            asFrm.ListGrid.set_TextMatrix(lLastRow, 59, "D")
            ' Column 24 survived the clearing, so its value can still be used here to remove the
            ' row's tax entry.
            mdlTaxDetails.pmsSetTaxDetails_Remove_Account(asFrm.pmsFrmTaxDetail_SALE, Val(asFrm.ListGrid.get_TextMatrix(lLastRow, 24)))

            asFrm.Text20.Text = Sk_Mod_Req_Globalfunction.asCountValidRowForInvoice(asFrm.ListGrid)
            ' Totals are reduced by the values captured before clearing. For example, a row
            ' quantity of 5 with Text12 at 20 leaves 15.
            asFrm.Text12.Text = Val(asFrm.Text12.Text) - dCurQty
            asFrm.Text40.Text = Val(asFrm.Text40.Text) - dQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dblSaleFreeQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dblPurQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dblPurFreeQty
            asFrm.Text4.Text = Val(asFrm.Text4.Text) - dExDiscount


            asFrm.Text79.Text = Val(asFrm.Text79.Text) - dTaxAmt
            i = asFrm.ListGrid.Rows
            asFrm.ListGrid.BringToFront()
            asFrm.ListGrid.Focus()
            asFrm.Text10.Text = ""
            asFrm.Text55.Text = ""
            PmsUtl.TotalQtyCalList_Grid(3, asFrm.Label19, asFrm.ListGrid, dmSaleShowTotalCase)
            ' Selection goes back to the same row index.
            asFrm.ListGrid.Row = lLastRow
        End If

    End Sub


End Module
