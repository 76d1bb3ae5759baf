' Works over the flex grids and text boxes of a purchase form that is passed in as a late-bound
' object. The first routine totals quantity columns from a purchase grid and a return grid, writes
' a summary into a label and returns the net quantity. The second counts the item rows that carry
' a value in column 38. The third spreads a freight amount across the item rows in proportion to
' each row's amount and folds it into the row rate. Each routine uses On Error Resume Next, so a
' failing statement is skipped and execution carries on.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports PmsSmEssNet4v2
Imports PMSWNET.pms
Imports System.Security.Cryptography
Imports System.Web
Imports Newtonsoft.Json.Linq

Partial Module Module15000


    ''' <summary>
    ''' Row 0 is included in both loops; Val turns non-numeric header text into 0. Example: purchase
    ''' columns 4 and 5 sum to 10 and 2, and the last row's column 8 holds 1, so QtyBaseTotal is 13.
    ''' Return columns 4 and 5 sum to 3 and 0. With P_QtyType 2 the label reads "Q :7 F :2 T_Qty:10"
    ''' and the function returns 10.
    ''' </summary>
    Public Function DM_PURCHASE_TotalQtyCalList_Grid(ByVal P_QtyType As Object, Optional TotalQtyLabel As Object = Nothing, Optional ByVal Tgt_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing, Optional ByVal Tgt_ListGridReturn As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing) As Object
        On Error Resume Next
        Dim TotVar_1 As String = String.Empty
        Dim TotVar_2 As String = String.Empty
        Dim LineTotal, i, J As Integer
        Dim QtyBaseTotal, FreeBaseTotal, TotalValue As Double
        Dim TotalCaseQty As Integer
        Dim QtyBaseSum, FreeBaseSum, TotalQtyCase, Totalvalue_c As Double


        Dim j1 As Double = 0
        Dim j2 As Double = 0
        Dim j3 As Double = 0
        Dim j4 As Double = 0
        Dim r2 As Double = 0
        Dim r As Double = 0
        Dim rc As Double = 0
        Dim i1, i2, Totalf, ValueSum, ValueSyum_c As Double
        Dim MAX_VALUE, MAX_QtyBase As Double
        Dim c, k As Integer
        Dim n, m, l, CaseQty As Integer

        MAX_VALUE = 0 : MAX_QtyBase = 0
        Totalvalue_c = 0

        c = 0
        k = 0
        l = 0
        m = 0
        CaseQty = 0
        n = 0
        TotalCaseQty = 0

        For LineTotal = 0 To Val(Tgt_ListGrid.Rows - 1)
            i = 1
            j1 = j1 + Val(Tgt_ListGrid.TextMatrix(LineTotal, 4))
            j2 = j2 + Val(Tgt_ListGrid.TextMatrix(LineTotal, 5))
            ' j3 is replaced rather than summed, so after the loop it holds the last row's column
            ' 8 value.
            j3 = Val(Tgt_ListGrid.TextMatrix(LineTotal, 8))
            QtyBaseTotal = j1 + j2 + j3
            MAX_QtyBase = MAX_QtyBase + QtyBaseTotal
        Next

        For LineTotal = 0 To Val(Tgt_ListGridReturn.Rows - 1)
            i = 1
            r = r + Val(Tgt_ListGridReturn.TextMatrix(LineTotal, 4))
            r2 = r2 + Val(Tgt_ListGridReturn.TextMatrix(LineTotal, 5))
            FreeBaseTotal = r + r2
            TotalValue = TotalValue + FreeBaseTotal
        Next

        ' Each higher P_QtyType adds a part to the label. Above 0 adds Q, above 1 adds F and
        ' T_Qty, and above 2 adds R, which goes before T_Qty.
        If P_QtyType > 0 Then
            ' Only a non-integer total gets the format with up to three decimals. A whole number
            ' is printed as it stands.
            If Val(Int(j1)) <> j1 = True Then
                TotVar_2 = "Q :" & Format(Val(j1 - r), "####0.0##")
            Else
                TotVar_2 = "Q :" & Val(j1 - r)
            End If
        End If


        If P_QtyType > 1 Then
            If Val(Int(j2)) <> j2 = True Then
                TotVar_2 = TotVar_2 & " F :" & Format(Val(j2 - r2), "####0.0##")
            Else
                TotVar_2 = TotVar_2 & " F :" & Val(j2 - r2)
            End If
        End If

        If P_QtyType > 2 Then
            If Val(Int(j3)) <> j3 = True Then
                TotVar_2 = TotVar_2 & " R :" & Format(Val(j3), "#####0.0##")
            Else
                TotVar_2 = TotVar_2 & " R :" & Val(j3)
            End If
        End If

        If P_QtyType > 1 Then
            If Val(Int(QtyBaseTotal)) <> QtyBaseTotal = True Then
                TotVar_2 = TotVar_2 & " T_Qty:" & Format(Val(QtyBaseTotal - FreeBaseTotal), "####0.0##")
            Else
                TotVar_2 = TotVar_2 & " T_Qty:" & Val(QtyBaseTotal - FreeBaseTotal)
            End If
        End If

        TotVar_1 = ""
        If TotVar_1 <> "" Then
            TotalQtyLabel.text = TotVar_2 & vbCr & TotVar_1
        Else
            TotalQtyLabel.text = TotVar_2
        End If
        DM_PURCHASE_TotalQtyCalList_Grid = (QtyBaseTotal - FreeBaseTotal)
    End Function

    ''' <summary>
    ''' The loop runs to Rows, but the i &lt; Rows guard drops that last index, so rows 1 to Rows-1
    ''' are examined. A row counts only if the grid has more than 38 columns, column 38 is non-zero
    ''' and column 0 is not blank.
    ''' </summary>
    Public Sub dm_countItem(ByVal frmpur As Object)
        On Error Resume Next
        Dim i As Integer
        Dim lblCtr As Integer
        With frmpur
            For i = 1 To .MSHFlexItemList.Rows
                If i < .MSHFlexItemList.get_Rows Then
                    If 38 < .MSHFlexItemList.get_Cols() Then
                        If Val(.MSHFlexItemList.get_TextMatrix(i, 38)) <> 0 Then
                            If .MSHFlexItemList.get_TextMatrix(i, 0).ToString.Trim = "" Then
                                GoTo skipthis
                            End If
                            lblCtr = lblCtr + 1
                        End If
skipthis:
                    End If
                End If
            Next
            .Text20.Text = Val(lblCtr)
        End With
    End Sub

    Public Sub dmCalculateFrtInNetRate(ByVal frmpur As Object)
        On Error Resume Next
        Dim i As Integer
        Dim frt, frtAmt, freeqty, rate, rateAmt As Double
        Dim InvNetAmt, PerFrt, PerFrtA, TotalLinqty, ItemFrt, LineFrtA, TotalValue As Double
        Dim CalFrt, CalFacQty As Double
        Dim CaseQty As Double
        Dim IsManual As Boolean

        With frmpur
            For i = 1 To .MSHFlexItemList.Rows - 1
                ' A non-zero column 40 in any data row stops the routine. This routine writes
                ' column 40 itself, so a second run that produced non-zero freight is refused by
                ' this check.
                If Val(.MSHFlexItemList.get_TextMatrix(i, 40)) <> 0 Then
                    IsManual = True
                    Exit For
                End If
            Next

            If IsManual Then
                MsgBox("Can Not Calulate frt in Net Rate." & Chr(13) & "Because frt have already calculated Manually.")
                Exit Sub
            End If

            ' Text43 is subtracted from the net amount and the other four boxes are added.
            InvNetAmt = Val(frmpur.Text12.Text) + Val(frmpur.Text42.Text) + Val(frmpur.Text63.Text) + Val(frmpur.Text189.Text) - Val(frmpur.Text43.Text)
            freeqty = Val(frmpur.Text45.Text)
            rate = Val(frmpur.Text15.Text)
            frtAmt = freeqty * Val(.Text15.Text) / 100
            rateAmt = 0
            rateAmt = freeqty
            ' A non-zero percentage in Text15 derives the freight from Text45 and writes it to
            ' Text10 with two decimals. A zero percentage takes Text10 as the freight already
            ' entered.
            If Val(frmpur.Text15.Text) <> 0 Then
                frtAmt = rateAmt * Val(frmpur.Text15.Text) / 100
                frmpur.Text10.Text = Format(frtAmt, "########0.00")
            Else
                frtAmt = Val(frmpur.Text10.Text)
            End If

            ' CalFrt is the base that each row's column 17 amount is divided by to get its share.
            ' Both it and the freight total in Text25 must be non-zero for any row to change.
            CalFrt = InvNetAmt - frtAmt
            CalFrt = CalFrt + Val(frmpur.Text44.Text)

            CalFacQty = CalFrt
            TotalValue = Val(frmpur.Text25.Text)

            ' Total Item Frt Calculation

            'calculate Frt as Per Qty
            If TotalValue = 0 Then Exit Sub
            If CalFacQty = 0 Then Exit Sub
            For i = 1 To frmpur.MSHFlexItemList.Rows - 1

                rateAmt = Val(frmpur.MSHFlexItemList.get_TextMatrix(i, 17))

                rate = Val(frmpur.MSHFlexItemList.get_TextMatrix(i, 16))
                PerFrt = Val(frmpur.MSHFlexItemList.get_TextMatrix(i, 4))

                PerFrtA = Val(frmpur.MSHFlexItemList.get_TextMatrix(i, 5))

                ItemFrt = Val(frmpur.MSHFlexItemList.get_TextMatrix(i, 6))

                TotalLinqty = PerFrt + PerFrtA

                ' Example: with a base of 1000, a row amount of 200 and Text25 of 50, the share is
                ' 20% and ItemFrt is 10. A quantity of 8 + 2 raises a rate of 20 to 21, and column
                ' 17 becomes 210.
                PerFrtA = rateAmt / CalFacQty * 100
                ItemFrt = TotalValue * (PerFrtA / 100)

                rate = rate + (ItemFrt / TotalLinqty)


                frmpur.MSHFlexItemList.set_TextMatrix(i, 16, pms.DecimalUpto24Num((rate)))
                frmpur.MSHFlexItemList.set_TextMatrix(i, 40, Format(Val(ItemFrt), "########0.00"))

                ' The row amount is rebuilt from the new rate times the combined quantity of
                ' columns 4 and 5.
                CaseQty = rate * TotalLinqty


                frmpur.MSHFlexItemList.set_TextMatrix(i, 17, pms.DecimalUpto24Num(CaseQty))

            Next
        End With
    End Sub

End Module
