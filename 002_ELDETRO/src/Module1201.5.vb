' Moves the selected line of an item grid back into the form's entry fields. The routine reads the
' grid's current row and copies its forty columns (0 to 39) into textboxes, some formatted to two
' decimals. It then blanks those cells, sets focus for the next entry, and recounts the items and
' totals. The form arrives as a late-bound Object, which only compiles because Option Strict is
' Off, so every control name used must exist on the passed form at run time. The row index is kept
' in the shared curIndexTin.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports VB = Microsoft.VisualBasic

Partial Module Module1201
	
    ''' <summary>
    ''' Expects MSHFlexItemList to have at least 40 columns and its current row to be the line to
    ''' lift; the grid row is emptied in place, not removed, so the row count stays the same.
    ''' </summary>
    Public Sub TransferInListAddup(ByRef frmTIN As Object)
        '----  This is from frmTIN
        On Error Resume Next
        Dim Oflg As Integer
        Dim TmpVal As Double
        Dim TempWinCtl As Windows.Forms.Control
        With frmTIN
            ' The current grid row goes into the shared curIndexTin, which every read and clear
            ' below uses as the row index.
            curIndexTin = .MSHFlexItemList.Row
            ' Column 33 decides how the discount boxes are filled: when it holds a positive value
            ' it is copied over, otherwise column 7 fills both Text37 and discount box 4.
            If CDbl(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 33).ToString.Trim) > 0 Then
                TmpVal = Val(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 26))
                ' Oflg is the 1-based position of the first "+" in column 33, or 0 when there is
                ' none, in which case the discount boxes are left as they were.
                Oflg = InStr(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 33), "+")
                If Oflg > 0 Then 'Free TEXT
                    ' For "10+2", Oflg is 3, so Mid(text, 1, 2) gives "10" for box 4 and Mid(text,
                    ' 4) gives "2" for box 5.
                    frmTIN.txtDiscCommon(4).Text = Mid(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 33), 1, Oflg - 1)
                    frmTIN.txtDiscCommon(5).Text = Mid(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 33), Oflg + 1)
                End If
                frmTIN.Text37.Text = frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 33)
            Else
                frmTIN.Text37.Text = Val(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 7))
                frmTIN.txtDiscCommon(4).Text = Val(frmTIN.MSHFlexItemList.get_TextMatrix(curIndexTin, 7))
            End If
            frmTIN.Text14.Text = ""
            With frmTIN
                ' An empty product cell ends the routine here, after the discount boxes and Text14
                ' have already been changed, and it also skips the recount and totals at the end.
                If .MSHFlexItemList.get_TextMatrix(curIndexTin, 0) = "" Then Exit Sub
                .TextPrd.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 0)
                .Text13.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 1)

                ' Val turns blank or non-numeric text into 0, so an empty cell shows as "0.00";
                ' "12.5" shows as "12.50".
                .Text23.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 2)), "########0.00")
                .Text8.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 3)), "########0.00")

                ' These are passed through Val without a format mask, so "7.50" appears as 7.5 and
                ' blank as 0.
                .Text22.Text = Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 4))
                .Text21.Text = Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 5))
                .Text66.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 6)), "########0.00")

                .Text37.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 7)), "########0.00")

                .Text1.Text = Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 8))
                .Text9.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 9)), "########0.00")

                .MaskEdBox2.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 10)
                .Text3.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 11)
                .Text49.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 12)
                .Text4.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 13)), "########0.00")
                .Text18.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 14)), "########0.00")
                .Text16.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 15)), "########0.00")
                .Text38.Text = Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 16))
                .Text41.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 17)), "########0.00")
                .Text51.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 18)
                .Text53.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 19)
                .txtExcise.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 20)
                .txtlessExForDisc.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 21)
                .Text88.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 22)
                .txtCstSuff.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 23)
                .Text90.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 24)
                .txtExciseAmt.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 25)
                .txtKmas.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 26)
                .txtKOT.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 27)
                .Text188.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 28)), "########0.00")
                .txtOrgMrp.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 29)), "########0.00")
                .Text95.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 30)), "########0.00")
                .Text96.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 31)
                .Text36.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 32)), "########0.00")
                .Text89.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 33)
                .Text35.Text = Format(Val(.MSHFlexItemList.get_TextMatrix(curIndexTin, 34)), "########0.00")
                .Text19.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 35)
                .Text24.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 36)
                .txtFalseScheme.Text = .MSHFlexItemList.get_TextMatrix(curIndexTin, 37)
                ' Column 38 is not shown in a visible box but stored in TextPrd's
                ' AccessibleDescription, so anything that later rebuilds the row must read it back
                ' from there.
                .TextPrd.AccessibleDescription = .MSHFlexItemList.get_TextMatrix(curIndexTin, 38)
                ' Column 39 is the only cell passed through pms.DecimalUpto24Num before display.
                .Text2.Text = pms.DecimalUpto24Num(.MSHFlexItemList.get_TextMatrix(curIndexTin, 39))
                ' Every one of the forty cells is blanked, so the grid no longer holds this line's
                ' values when the totals below are worked out.
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 0, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 1, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 2, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 3, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 4, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 5, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 6, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 7, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 8, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 9, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 10, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 11, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 12, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 13, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 14, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 15, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 16, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 17, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 18, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 19, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 20, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 21, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 22, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 23, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 24, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 25, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 26, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 27, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 28, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 29, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 30, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 31, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 32, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 33, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 34, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 35, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 36, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 37, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 38, "")
                .MSHFlexItemList.set_TextMatrix(curIndexTin, 39, "")
            End With
            ' When TextPPlan has text, focus goes to the control that follows TextPrd by
            ' Sk_GetNextControl; otherwise it goes to Text23.
            If frmTIN.TextPPlan.Text.ToString.Trim.Length > 0 Then
                TempWinCtl = Sk_GetNextControl(frmTIN.TextPrd)
                TempWinCtl.Focus()
            Else
                frmTIN.Text23.Focus()

            End If
        End With
        ' The item count and the totals run only after the row has been blanked. Each total comes
        ' from dm_SumGridValue over one grid column with the same 38 and True arguments: column 28
        ' goes to txtKOTAmt, 9 to Text12, 34 to Text42, 25 to Text63 and 32 to Text43.
        dm_TINcountItem(frmTIN)
        frmTIN.txtKOTAmt.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 28, 38, True)
        frmTIN.Text12.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 9, 38, True)
        frmTIN.Text42.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 34, 38, True)
        frmTIN.Text63.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 25, 38, True)
        frmTIN.Text43.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 32, 38, True)

        Dim JJJ As Integer
        Dim AA As Double
        JJJ = 0
        AA = 0
        ' Releases the local reference to the control that received focus.
        TempWinCtl = Nothing
    End Sub
End Module
