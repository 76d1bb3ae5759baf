' Moves one order line between the entry fields of Form6001 and a row of MSHFlexList, keeps the
' multi-unit table dtMUnitSOrd in step when multi-unit handling is on, and recomputes the order
' totals from the grid. The grid row is the shared record: columns 0 to 37 have a fixed meaning,
' and dm_addOrderToGrid and dm_ItemAddUp write and read the same mapping. dm_ItemAddUp loads a row
' into the fields, leaves its index in txtCind and its position in txtProdPos, and blanks the row.
' dm_addOrderToGrid then writes back to that row, or appends a new one when txtCind is blank, and
' clears both markers. All three procedures run under On Error Resume Next, so a failing statement
' is skipped and the next one runs.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math
Imports pmsCommonNet4v2
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports PmsRmAppNet4V2
Imports System.Net.Http
Imports System.Web
Imports zxing
Imports PmsGuidSourceNet4v2
Imports System.IO.Compression

Partial Module Module6001

    ''' <summary>
    ''' Writes the current entry fields into one grid row, assigns the row's position in column 24,
    ''' updates multi-unit data and then calls dmEnableDisableBatch.
    ''' </summary>
    Public Sub dm_addOrderToGrid(ByVal Form6001 As Form6001)
        On Error Resume Next
        Dim dmRows As Integer
        Dim dmRow As Integer
        With Form6001
            dmRows = .MSHFlexList.Rows
            ''MODIFICATION DATED 23 MARCH 2018
            If .txtCind.Text = "" Then dmRows = dmRows + 1
            .MSHFlexList.Rows = dmRows
            dmRow = dmRows - 1
            ' The text is converted to Integer on assignment. If it is not numeric the assignment
            ' fails and is skipped, so dmRow keeps the last-row index.
            If .txtCind.Text <> "" Then dmRow = .txtCind.Text
            .MSHFlexList.FixedRows = 0
            .MSHFlexList.set_TextMatrix(dmRow, 0, .txtPrdName.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 1, .txtBatch.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 2, .Text15.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 3, .Text4.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 4, .Text5.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 5, .txtScheme.Text.Trim())
            .MSHFlexList.set_TextMatrix(dmRow, 6, pms.DecimalUpto24(.Text6))
            .MSHFlexList.set_TextMatrix(dmRow, 9, Format(Val(.Text7.Text), "#######0.00"))
            .MSHFlexList.set_TextMatrix(dmRow, 12, .Text19.Text)
            ' Column 13 is reset to "0" on every write and dm_ItemAddUp does not read it back.
            .MSHFlexList.set_TextMatrix(dmRow, 13, "0")         'retQty
            .MSHFlexList.set_TextMatrix(dmRow, 10, .Text20.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 11, .txtpno.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 7, .cmbTax.Text)   'cmbTax
            .MSHFlexList.set_TextMatrix(dmRow, 14, .txtTaxAmt.Text)   'cmbTax
            .MSHFlexList.set_TextMatrix(dmRow, 8, .txtDisc.Text)  'txtDisc
            .MSHFlexList.set_TextMatrix(dmRow, 15, .txtDiscAmt.Text)   'txtDisc
            .MSHFlexList.set_TextMatrix(dmRow, 16, .txtNetRate.Text)  'txtNetRate
            .MSHFlexList.set_TextMatrix(dmRow, 17, .txtNetAmt.Text)
            .MSHFlexList.set_TextMatrix(dmRow, 18, Trim(.txtFactoryname.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 19, Val(.txtFactoryno.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 20, Trim(.txtVehiclename.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 21, Val(.txtvehicleno.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 22, Trim(.txtBatchToPrint2.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 23, Trim(.TxtMrp.Text))      'TxtMrp
            .MSHFlexList.set_TextMatrix(dmRow, 25, Val(.txtDiscCommon_4.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 26, Val(.txtDiscCommon_12.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 27, Val(.txtDiscCommon_5.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 28, Val(.txtDiscCommon_13.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 29, Val(.txtDiscCommon_6.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 30, Val(.txtDiscCommon_14.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 31, Val(.txtDiscCommon_7.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 32, Val(.txtDiscCommon_15.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 33, Val(.txtDiscCommon_0.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 34, Val(.txtDiscCommon_1.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 35, Val(.txtDiscCommon_2.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 36, Val(.txtDiscCommon_3.Text))
            .MSHFlexList.set_TextMatrix(dmRow, 37, Val(.Text41.Text))

            Dim dmProdPos As Integer
            dmProdPos = dmRow
            ' Column 24 holds the line position that keys the multi-unit records. In Accept mode
            ' it is the grid row index. In Modify mode it is the position saved by dm_ItemAddUp,
            ' or, when none was saved, one more than the row above. For example, a new row whose
            ' upper neighbour has position 7 gets 8.
            If .Command2.Text = "&Accept" Then
                .MSHFlexList.set_TextMatrix(dmRow, 24, dmRow)
            ElseIf .Command2.Text = "&Modify" Then
                If .txtProdPos.Text <> "" Then
                    dmProdPos = .txtProdPos.Text
                    .MSHFlexList.set_TextMatrix(dmRow, 24, dmProdPos)
                Else
                    dmProdPos = .MSHFlexList.get_TextMatrix(dmRow - 1, 24)
                    dmProdPos = dmProdPos + 1
                    .MSHFlexList.set_TextMatrix(dmRow, 24, dmProdPos)
                End If
            End If
            ' Clearing both markers makes the next call append a new row unless dm_ItemAddUp sets
            ' them again.
            .txtProdPos.Text = ""
            .txtCind.Text = ""
            .MSHFlexList.FixedRows = 1
            ''CALL FOR MULTI UNIT STRIP UPDATION 
            If pms.sectorId = 5 Or Form6001.useMultiUnit = 1 Then
                Dim clsMultiUnit As New pmsClsMultiUnit_UC
                Dim strUpdQtyInfo As String = String.Empty
                With clsMultiUnit
                    Call .dmAddMultiUnit(Form6001.PmsUCMultiUnit1, Form6001.dtMUnitSOrd, Val(Form6001.txtpno.Text), Form6001.txtBatch.Text, dmProdPos, Form6001.Text15.Text, "Q")
                    strUpdQtyInfo = .getTabStripQtyInfo(Form6001.dtMUnitSOrd, CInt(Val(Form6001.txtpno.Text)), Form6001.txtBatch.Text, dmProdPos, "Q")
                    Form6001.MSHFlexList.set_TextMatrix(dmRow, 3, Val(Form6001.Text4.Text) & strUpdQtyInfo)
                    strUpdQtyInfo = .getTabStripQtyInfo(Form6001.dtMUnitSOrd, CInt(Val(Form6001.txtpno.Text)), Form6001.txtBatch.Text, dmProdPos, "F")
                    Form6001.MSHFlexList.set_TextMatrix(dmRow, 4, Val(Form6001.Text5.Text) & strUpdQtyInfo)
                End With
            End If
            ''END OF CALL....
            ''DMCALL
            dmEnableDisableBatch(Form6001)
            ''end dmcall
        End With
    End Sub
    ''' <summary>
    ''' Loads the selected grid row back into the entry fields for editing, then blanks the row so
    ''' dm_addOrderToGrid can refill it.
    ''' </summary>
    Public Sub dm_ItemAddUp(ByVal Form6001 As Form6001)
        On Error Resume Next
        Dim dmCol As Integer
        Dim dmRow As Integer
        With Form6001
            dmRow = .MSHFlexList.Row
            ' Row 0 is the header row, and a row with no product name holds no line, so there is
            ' nothing to edit in either case.
            If dmRow = 0 Then Exit Sub
            If .MSHFlexList.get_TextMatrix(dmRow, 0) = "" Then Exit Sub
            ' A positive value in column 12 blocks editing. The grid is brought forward and
            ' focused so the user stays on the list.
            If CDbl(Val(.MSHFlexList.get_TextMatrix(dmRow, 12))) > 0 Then
                MsgBox("Can not Modify!!!" & Chr(13) & "This item has already converted!")
                .MSHFlexList.BringToFront()
                .MSHFlexList.Focus()
                Exit Sub
            End If

            ' Storing the row index here makes the next dm_addOrderToGrid write into this same row
            ' instead of appending.
            .txtCind.Text = dmRow
            .txtpno.Text = .MSHFlexList.get_TextMatrix(dmRow, 11)
            .txtPrdName.Text = .MSHFlexList.get_TextMatrix(dmRow, 0)
            .txtBatch.Text = .MSHFlexList.get_TextMatrix(dmRow, 1)
            .Text15.Text = .MSHFlexList.get_TextMatrix(dmRow, 2)
            ' Val reads only the leading numeric part of the cell. This recovers the quantity that
            ' was written before any appended multi-unit text.
            .Text4.Text = Val(.MSHFlexList.get_TextMatrix(dmRow, 3))
            .Text5.Text = Val(.MSHFlexList.get_TextMatrix(dmRow, 4))
            .txtScheme.Text = .MSHFlexList.get_TextMatrix(dmRow, 5)
            .Text6.Text = .MSHFlexList.get_TextMatrix(dmRow, 6)
            .Text7.Text = .MSHFlexList.get_TextMatrix(dmRow, 9)
            .Text19.Text = .MSHFlexList.get_TextMatrix(dmRow, 12)
            .Text20.Text = .MSHFlexList.get_TextMatrix(dmRow, 10)
            .cmbTax.Text = .MSHFlexList.get_TextMatrix(dmRow, 7)   'cmbTax
            .txtTaxAmt.Text = .MSHFlexList.get_TextMatrix(dmRow, 14)   'cmbTax
            .txtDisc.Text = .MSHFlexList.get_TextMatrix(dmRow, 8)  'txtDisc
            .txtDiscAmt.Text = .MSHFlexList.get_TextMatrix(dmRow, 15)   'txtDisc
            .txtNetRate.Text = .MSHFlexList.get_TextMatrix(dmRow, 16)  'txtNetRate
            .txtNetAmt.Text = .MSHFlexList.get_TextMatrix(dmRow, 17)
            .txtFactoryname.Text = .MSHFlexList.get_TextMatrix(dmRow, 18)
            .txtFactoryno.Text = .MSHFlexList.get_TextMatrix(dmRow, 19)
            .txtVehiclename.Text = .MSHFlexList.get_TextMatrix(dmRow, 20)
            .txtvehicleno.Text = .MSHFlexList.get_TextMatrix(dmRow, 21)
            .txtBatchToPrint2.Text = .MSHFlexList.get_TextMatrix(dmRow, 22)
            .TxtMrp.Text = .MSHFlexList.get_TextMatrix(dmRow, 23)   'TxtMrp
            ' The saved position is reused by dm_addOrderToGrid in Modify mode and passed below to
            ' find this line's multi-unit entries.
            .txtProdPos.Text = .MSHFlexList.get_TextMatrix(dmRow, 24)
            .txtDiscCommon_4.Text = .MSHFlexList.get_TextMatrix(dmRow, 25)
            .txtDiscCommon_12.Text = .MSHFlexList.get_TextMatrix(dmRow, 26)
            .txtDiscCommon_5.Text = .MSHFlexList.get_TextMatrix(dmRow, 27)
            .txtDiscCommon_13.Text = .MSHFlexList.get_TextMatrix(dmRow, 28)
            .txtDiscCommon_6.Text = .MSHFlexList.get_TextMatrix(dmRow, 29)
            .txtDiscCommon_14.Text = .MSHFlexList.get_TextMatrix(dmRow, 30)
            .txtDiscCommon_7.Text = .MSHFlexList.get_TextMatrix(dmRow, 31)
            .txtDiscCommon_15.Text = .MSHFlexList.get_TextMatrix(dmRow, 32)
            .txtDiscCommon_0.Text = .MSHFlexList.get_TextMatrix(dmRow, 33)
            .txtDiscCommon_1.Text = .MSHFlexList.get_TextMatrix(dmRow, 34)
            .txtDiscCommon_2.Text = .MSHFlexList.get_TextMatrix(dmRow, 35)
            .txtDiscCommon_3.Text = .MSHFlexList.get_TextMatrix(dmRow, 36)
            .Text41.Text = .MSHFlexList.get_TextMatrix(dmRow, 37)
            ' The row is emptied but not removed. If it is never refilled it stays blank, and
            ' dm_OrderIncountItem does not count it because column 0 is empty.
            For dmCol = 0 To 37
                .MSHFlexList.set_TextMatrix(dmRow, dmCol, "")
            Next dmCol
            ''CALL FOR MULTI UNIT STRIP UPDATION 
            If pms.sectorId = 5 Or .useMultiUnit = 1 Then
                Dim clsMultiUnit As New pmsClsMultiUnit_UC
                With clsMultiUnit
                    Call .dmAddUpMultiUnitList(Form6001.PmsUCMultiUnit1, Form6001.Text4, Form6001.dtMUnitSOrd, Val(Form6001.txtpno.Text), CInt(Val(Form6001.txtProdPos.Text)), Form6001.txtBatch.Text, Form6001.lblUnitNo.Text, _
                                               Form6001.txtStripBoxLocation, False, Form6001.Text15.Text, False, Form6001.Text5.Name, Form6001.txtPrdName.Name, Form6001.Text4.Name, Form6001.txtMUnitShow)
                End With
            End If
            ''END OF CALL....
            .Text4.Focus()
        End With
    End Sub

    ' PURPOSE: Calculates Total for OrderINcount
    ' ARGUMENT: FORM

    Public Sub dm_OrderIncountItem(ByVal Form6001 As Object)

        ' Form6001 is typed Object, so every member access below is resolved at run time.
        On Error Resume Next
        Dim dmCount As Integer, dmRow As Integer
        Dim dmTotal As Double, dmPTax As Double, dmPDisc As Double, dmGTotal As Double

        With Form6001
            dmTotal = 0
            dmPTax = 0
            dmPDisc = 0
            dmGTotal = 0
            Dim dmRows As Integer
            dmRows = .MSHFlexList.Rows
            For dmRow = 1 To dmRows
                ' Column 9 holds the line amount, column 3 the quantity (its leading number only),
                ' column 14 the tax amount and column 15 the discount amount, whatever the
                ' accumulator names suggest.
                dmTotal = dmTotal + Val(.MSHFlexList.get_TextMatrix(dmRow, 9))
                dmPTax = dmPTax + Val(.MSHFlexList.get_TextMatrix(dmRow, 3))
                dmPDisc = dmPDisc + Val(.MSHFlexList.get_TextMatrix(dmRow, 14))
                dmGTotal = dmGTotal + Val(.MSHFlexList.get_TextMatrix(dmRow, 15))
                ' Only rows with a product name add to the line count. Blank rows add nothing to
                ' the sums either, because Val of an empty cell is 0.
                If .MSHFlexList.get_TextMatrix(dmRow, 0) = "" Then
                Else
                    dmCount = dmCount + 1
                End If

            Next dmRow

            .Text8.Text = dmCount
            .Text10.Text = Format(dmTotal, "########0.00")
            .Text9.Text = dmPTax

            ' txtPTax receives the summed tax amounts and txtPDisc the summed discount amounts.
            .txtPTax.Text = Format(dmPDisc, "########0.00")
            .txtPDisc.Text = Format(dmGTotal, "########0.00")

            Dim dmtotal2 As Double
            ' Net total equals amount plus tax minus discount. For example, amounts 100 and 50,
            ' tax 18 and discount 10 give Text10 = 150.00 and Text12 = 158.00.
            dmtotal2 = (dmTotal + dmPDisc) - dmGTotal
            .Text12.Text = Format(dmtotal2, "########0.00")
        End With
        ' orderInCalcTotal runs only after all the fields above have been refreshed.
        orderInCalcTotal(Form6001)

    End Sub

End Module
