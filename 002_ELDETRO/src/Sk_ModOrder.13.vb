' Supports the order screen in three ways. Two routines fill company list boxes: one from typed
' entries, and one from the suppliers linked to a product. A third turns the order grid into a
' multi-column listing on Form11. That routine first shows SK_FrmCusparty to collect which fields
' to show and how many product groups go on each row, and it may call SK_OrderSplSel over the
' order rows to pick suppliers. It then builds the header columns and fills rows grouped under
' supplier headings. Every routine runs under On Error Resume Next, so a failing statement is
' skipped and the next line still runs.
Imports System.Math
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports PMSWNET.Sk_ModUtility
Imports pmsCommonNet4v2.G_Common
Imports pmsCommonNet4v2.LogFile
Imports PMSWNET.SK_G_Mod_Globalfunction
Imports PMSWNET.G_ModGlobalDatafields
Imports PMSWNET.SK_G_Mod_CheckPurchaseEntry
Imports PMSWNET.SK_G_Mod_HSNCODE

Partial Module Sk_ModOrder

    ''' <summary>
    ''' Appends the name typed in P_Nbox to P_list and stores the P_Sbox text as that item's
    ''' ItemData. A blank name shows P_MSG, and a name already in the list is refused; in both cases
    ''' focus goes back to P_Nbox so the user can retype. On success both boxes are cleared.
    ''' </summary>
    Function SK_FillOrderCompList(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox, ByRef P_MSG As String)
        On Error Resume Next
        Dim l_Index As Integer
        If P_Nbox.Text.Trim = "" Then
            MsgBox(P_MSG, MsgBoxStyle.Information)
            P_Nbox.Focus()
        ElseIf SK_G_Mod_Globalfunction.SK_ExistsinList(P_Nbox.Text, P_list) = True Then
            MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information)
            P_Nbox.Focus()
        Else
            ' Count is read before Insert so that l_Index is exactly the new item's position,
            ' which SetItemData then addresses. For a list of 3 items, the name goes in at index
            ' 3.
            l_Index = P_list.Items.Count
            P_list.Items.Insert(l_Index, P_Nbox.Text)
            Support.SetItemData(P_list, l_Index, P_Sbox.Text)
            P_Nbox.Text = ""
            P_Sbox.Text = ""
            P_Nbox.Focus()
        End If

        l_Index = Nothing
    End Function

    ''' <summary>
    ''' Fills SK_FrmOrder.List1 with the company names recorded in ProdSupplier for the product
    ''' whose code is in Text6, and each item carries the Party pcode as its ItemData. List1 is not
    ''' cleared first, so new entries are added to whatever it already holds.
    ''' </summary>
    Function SK_FillOrderCompListFilteredBySupplier(SK_FrmOrder As SK_FrmOrder)
        On Error Resume Next
        Dim l_Index As Integer
        Dim Str As String = String.Empty
        Dim str1 As String = String.Empty
        Dim StrSQL As String = String.Empty
        Dim rs As New Recordset
        Dim rsTmp As New Recordset
        With SK_FrmOrder
            ' Val turns the product code text into a number, so a blank or non-numeric Text6
            ' queries pcode 0. Cursor type 3 opens a static recordset that is walked with
            ' MoveNext.
            StrSQL = "SELECT company FROM ProdSupplier WHERE ProdSupplier.pcode=" & Val(.Text6.Text) & "" & ""
            If rs.State = 1 Then rs.Close()
            rs = New Recordset
            rs.Open(StrSQL, pms.G_Con, 3)
            Do While rs.EOF = False
                ' Each ProdSupplier company value is looked up as a Party pcode. A null company is
                ' skipped, and a company with no Party row or with a null pname adds nothing.
                If IsDBNull(rs.Fields("company").Value) = False Then
                    str1 = rs.Fields("company").Value

                    Str = "SELECT pname,pcode FROM Party WHERE pcode=" & Val(str1) & "" & ""
                    ' rsTmp is reused for every supplier row, so it is closed while still open
                    ' (State 1) before the next lookup is opened on it.
                    If rsTmp.State = 1 Then rsTmp.Close()
                    rsTmp.Open(Str, pms.G_Con, 3)
                    ' Read before Add so that the index matches the item being added when
                    ' SetItemData is called.
                    l_Index = .List1.Items.Count
                    If rsTmp.EOF = False Then
                        If IsDBNull(rsTmp.Fields("pname").Value) = False Then
                            .List1.Items.Add(rsTmp.Fields("pname").Value)
                            Support.SetItemData(.List1, l_Index, Val(rsTmp.Fields("pcode").Value))
                        End If
                    End If
                End If
                ' MoveNext sits outside the null check, so skipped rows still advance the loop
                ' towards EOF.
                rs.MoveNext()
            Loop
            l_Index = Nothing
        End With
    End Function


    ''' <summary>
    ''' Builds the Form11 listing from the order grid P_Tgt and uses P_Tgt1 as a scratch grid of
    ''' group headings. The chosen fields and the group count come from SK_FrmCusparty, which is
    ''' read throughout and closed near the end. P_SplName is ByRef, so the fallback name and the
    ''' supplier names assigned in the fill loop are written back to the caller.
    ''' </summary>
    Function Sk_ShowOrderSnoInMultiColFromGrid(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Tgt1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_SplName As Object, SK_FrmOrder As SK_FrmOrder)
        On Error Resume Next
        Dim xRow As Integer
        Dim XCOL As Integer
        Dim XCNT As Integer
        Dim Tmp_Dt() As String
        Dim Tmp_psTmp() As String
        Dim Tmp_AmtTmp As String = String.Empty
        Dim Tmp_deltot As String = String.Empty
        Dim tmp_deltot1 As String = String.Empty
        Dim Tmp_Amt As Double
        Dim P_Txt As Double
        Dim XSNO As Integer
        Dim TOTROWS As Integer
        Dim UPR As Integer
        Dim l_Col, Fcol, OrdQtycol As Integer
        Dim XNEW, xcnt1 As Integer
        Dim Tmp_Sel As String = String.Empty
        Dim Tmp_selType As String = String.Empty
        ' Form11 is used through its default instance, so each call rebuilds and reshows the same
        ' form.
        Dim frm As Form11 = Form11

        ' Rows that have no selected supplier amount are later listed under this name, so a blank
        ' name becomes BLANK.
        If P_SplName.Trim = "" Then P_SplName = "BLANK"
        Dim SelOrderByMaster As Integer
        Dim SK_iEstParty1, SK_iEstParty2, SK_iEstParty3, SK_iEstParty4, SK_iEstParty5 As Integer
        Dim Seltype As Integer
        ' When no supplier has been chosen on the order yet, the dialog also asks how suppliers
        ' should be picked, and the grid is then run through SK_OrderSplSel. Fcol records which
        ' branch ran, for the colouring step at the end.
        If Sk_AnyOrderSupplierSel(SK_FrmOrder) = False Then
            Fcol = 1
            Tmp_Sel = "|SL|PACKING,COMPANY,ORDER QTY,RATE,AMOUNT,BLANK COLUMN"
            Tmp_selType = "|SL|BY ALL SUPPLIER,BY MASTER SUPPLIER,BY LATEST PURCHASE,BY BEST SUPPLIER"
            Sk_LoadCusparty(Tmp_Sel, 1, , "4000", "1", 1, pms.G_Con, 1, "No. of Product Columns :", "Without Supplier Heading", Tmp_selType, 1, , "4000", "1", 1, pms.G_Con)
            ' Leaving cbCheckReject unticked ends the routine with nothing built. An empty column
            ' count defaults to 2 product groups per output row.
            If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Function
            If SK_FrmCusparty.Text1.Text.Trim = "" Then SK_FrmCusparty.Text1.Text = 2

            ' If either option grid holds only its header row, there is nothing to choose from and
            ' the routine stops.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
            If SK_FrmCusparty.MSHFlexGrid2.Rows = 1 Then Exit Function

            ' Rows 1 to 6 of the field grid follow the Tmp_Sel order: packing, company, order qty,
            ' rate, amount and blank column. Column 1 holds 1 when a field is ticked.
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then SK_iEstParty1 = 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then SK_iEstParty2 = 2
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then SK_iEstParty3 = 3
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then SK_iEstParty4 = 4
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then SK_iEstParty5 = 5
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then SK_iEstParty5 = 6

            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then SelOrderByMaster = 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then SelOrderByMaster = 2
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(3, 1) = 1 Then SelOrderByMaster = 3
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(4, 1) = 1 Then SelOrderByMaster = 4

            ' Seltype becomes 5 as soon as any row of MSHFlexGrid2 has 1 in column 1. Otherwise it
            ' stays 0, and every supplier slot is allowed for every order row.
            Seltype = 0
            For XCNT = 0 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(XCNT, 1) = 1 Then Seltype = 5 : Exit For
            Next

            ' Each order row has up to four supplier slots, with the supplier text in columns 6,
            ' 8, 10 and 12 and the cell to select in columns 5, 7, 9 and 11. OrdQtycol starts at 5
            ' and drops to 0 once a slot is used, so only the first allowed non-blank slot goes to
            ' SK_OrderSplSel with code 32. Example with Seltype 0: column 6 blank and column 8
            ' filled selects column 7, and slots three and four are skipped.
            For XCNT = 1 To P_Tgt.Rows - 1
                OrdQtycol = 5
                ' When Seltype is non-zero, slot k of row XCNT is allowed only if MSHFlexGrid2
                ' cell (XCNT, k) holds 1.
                If Seltype = 0 Or SK_FrmCusparty.MSHFlexGrid2.TextMatrix(XCNT, 1) = 1 Then
                    If P_Tgt.TextMatrix(XCNT, 6).Trim <> "" Then
                        P_Tgt.Row = XCNT
                        P_Tgt.Col = 5
                        ' SK_OrderSplSel works on P_Tgt's current Row and Col, so both are set
                        ' just before the call.
                        Call SK_OrderSplSel(SK_FrmOrder, 32, P_Tgt)
                        OrdQtycol = 0
                    End If
                End If

                If Val(OrdQtycol) > 0 Then
                    If Seltype = 0 Or SK_FrmCusparty.MSHFlexGrid2.TextMatrix(XCNT, 2) = 1 Then
                        If P_Tgt.TextMatrix(XCNT, 8).Trim <> "" Then
                            P_Tgt.Row = XCNT
                            P_Tgt.Col = 7
                            Call SK_OrderSplSel(SK_FrmOrder, 32, P_Tgt)
                            OrdQtycol = 0
                        End If
                    End If
                End If


                If Val(OrdQtycol) > 0 Then
                    If Seltype = 0 Or SK_FrmCusparty.MSHFlexGrid2.TextMatrix(XCNT, 3) = 1 Then
                        If P_Tgt.TextMatrix(XCNT, 10).Trim <> "" Then
                            P_Tgt.Row = XCNT
                            P_Tgt.Col = 9
                            Call SK_OrderSplSel(SK_FrmOrder, 32, P_Tgt)
                            OrdQtycol = 0
                        End If
                    End If
                End If

                If Val(OrdQtycol) > 0 Then
                    If Seltype = 0 Or SK_FrmCusparty.MSHFlexGrid2.TextMatrix(XCNT, 4) = 1 Then
                        If P_Tgt.TextMatrix(XCNT, 12).Trim <> "" Then
                            P_Tgt.Row = XCNT
                            P_Tgt.Col = 11
                            Call SK_OrderSplSel(SK_FrmOrder, 32, P_Tgt)
                            OrdQtycol = 0
                        End If
                    End If
                End If
            Next

        Else
            ' With suppliers already chosen, only the field list is asked for, and no selection
            ' pass runs.
            Fcol = 2
            Tmp_Sel = "|SL|PACKING,COMPANY,ORDER QTY,RATE,AMOUNT,BLANK COLUMN"
            Sk_LoadCusparty(Tmp_Sel, 1, , "4000", "1", 1, pms.G_Con, 0, "", "")
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function

        End If
        ' The header is rebuilt from scratch: one PRODUCT NAME column plus one column per ticked
        ' field, repeated Text1 times. Example: Text1 = 2 with packing and rate ticked gives six
        ' columns: PRODUCT NAME, PACKING, RATE, PRODUCT NAME, PACKING, RATE. Text columns use
        ' alignment 1 (left centre) and numeric columns use 7 (right centre).
        With frm.MSHFlexGrid1
            .Clear() : .Rows = 1 : .Cols = 0
            ' An unticked Check1 adds an extra row below the header before the group rows are
            ' appended.
            If SK_FrmCusparty.Check1.Checked = False Then .Rows = 2
            For UPR = 1 To Val(SK_FrmCusparty.Text1.Text)
                XCOL = .Cols
                .Cols = XCOL + 1
                .TextMatrix(0, XCOL) = "PRODUCT NAME"
                .ColWidth(XCOL) = 3000 : .set_ColAlignment(XCOL, 1) : .set_ColAlignmentFixed(XCOL, 1)
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
                    XCOL = .Cols
                    .Cols = XCOL + 1
                    .TextMatrix(0, XCOL) = "PACKING"
                    .ColWidth(XCOL) = 1000 : .set_ColAlignment(XCOL, 7) : .set_ColAlignmentFixed(XCOL, 1)
                End If
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
                    XCOL = .Cols
                    .Cols = XCOL + 1
                    .TextMatrix(0, XCOL) = "COMPANY"
                    .ColWidth(XCOL) = 2500 : .set_ColAlignment(XCOL, 1) : .set_ColAlignmentFixed(XCOL, 1)
                End If
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
                    XCOL = .Cols
                    .Cols = XCOL + 1
                    .TextMatrix(0, XCOL) = "ORD QTY"
                    .ColWidth(XCOL) = 1000 : .set_ColAlignment(XCOL, 7) : .set_ColAlignmentFixed(XCOL, 1)
                End If
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
                    XCOL = .Cols
                    .Cols = XCOL + 1
                    .TextMatrix(0, XCOL) = "RATE"
                    .ColWidth(XCOL) = 1000 : .set_ColAlignment(XCOL, 7) : .set_ColAlignmentFixed(XCOL, 1)
                End If
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
                    XCOL = .Cols
                    .Cols = XCOL + 1
                    .TextMatrix(0, XCOL) = "AMT"
                    .ColWidth(XCOL) = 1000 : .set_ColAlignment(XCOL, 7) : .set_ColAlignmentFixed(XCOL, 1)
                End If
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
                    XCOL = .Cols
                    .Cols = XCOL + 1
                    .TextMatrix(0, XCOL) = ""
                    .ColWidth(XCOL) = 1000 : .set_ColAlignment(XCOL, 1) : .set_ColAlignmentFixed(XCOL, 1)
                End If
            Next UPR
            ' Body rows are produced only when the order grid has at least one data row.
            TOTROWS = P_Tgt.Rows
            If TOTROWS > 1 Then
                UPR = 0
                Dim Tmp_Split() As String
                For xRow = 1 To P_Tgt.Rows - 1
                    ' For each order row, the flags in columns 23 to 26 mark which supplier slot
                    ' is in effect. Its supplier name comes from column 6, 8, 10 or 12 and its
                    ' amount from column 19, 20, 21 or 22, and a later flag overrides an earlier
                    ' one.
                    Tmp_Amt = 0
                    If Val(SK_FrmCusparty.Check1.Checked = 0) <> 0 Then
                        If Val(P_Tgt.TextMatrix(xRow, 23) > 0) Then
                            P_Txt = P_Tgt.TextMatrix(xRow, 6)
                            Tmp_Amt = Val(P_Tgt.TextMatrix(xRow, 19))
                        End If
                        If Val(P_Tgt.TextMatrix(xRow, 24) > 0) Then
                            P_Txt = P_Tgt.TextMatrix(xRow, 8)
                            Tmp_Amt = Val(P_Tgt.TextMatrix(xRow, 20))
                        End If
                        If Val(P_Tgt.TextMatrix(xRow, 25) > 0) Then
                            P_Txt = P_Tgt.TextMatrix(xRow, 10)
                            Tmp_Amt = Val(P_Tgt.TextMatrix(xRow, 21))
                        End If
                        If Val(P_Tgt.TextMatrix(xRow, 26) > 0) Then
                            P_Txt = P_Tgt.TextMatrix(xRow, 12)
                            Tmp_Amt = Val(P_Tgt.TextMatrix(xRow, 22))
                        End If
                    End If


                    ' A row without an amount is listed under P_SplName with amount 0.
                    If Val(Tmp_Amt) = 0 Then
                        P_Txt = P_SplName
                        Tmp_Amt = "0"
                    End If


                    ' Tmp_AmtTmp collects every name seen. Only names not already in it are
                    ' appended to Tmp_deltot (joined by ::), with their amounts added to
                    ' tmp_deltot1 (joined by commas). InStr is a substring test, so a name that
                    ' occurs inside an earlier one also counts as seen.
                    If InStr(Tmp_AmtTmp, P_Txt) = 0 Then
                        If tmp_deltot1 = "" Then
                            tmp_deltot1 = Tmp_Amt
                        Else
                            tmp_deltot1 = tmp_deltot1 & "," & Tmp_Amt
                        End If
                        If Tmp_deltot = "" Then
                            Tmp_deltot = P_Txt
                        Else
                            Tmp_deltot = Tmp_deltot & "::" & P_Txt
                        End If
                    End If

                    If Tmp_AmtTmp = "" Then
                        Tmp_AmtTmp = P_Txt
                    Else
                        Tmp_AmtTmp = Tmp_AmtTmp & "," & P_Txt
                    End If
                Next

                Tmp_Split = Split(tmp_deltot1, ",")
                Tmp_Split = Split(Tmp_deltot, "::")
                Tmp_Split = Nothing
                ' P_Tgt1 is reset to two unfixed columns: column 0 holds the heading text, and
                ' column 1 holds the value that order rows are matched against.
                P_Tgt1.Rows = 1 : P_Tgt1.Cols = 2 : P_Tgt1.FixedRows = 0 : P_Tgt1.FixedCols = 0
                For XSNO = LBound(Tmp_psTmp) To UBound(Tmp_psTmp)
                    XNEW = P_Tgt1.Rows
                    P_Tgt1.Rows = XNEW + 1
                    P_Tgt1.TextMatrix(XNEW, 0) = Tmp_Dt(XSNO)
                    P_Tgt1.TextMatrix(XNEW, 1) = Tmp_psTmp(XSNO)
                Next
                ' Once a header row exists, P_Tgt1 is sorted on column 0 with Sort 1 (generic
                ' ascending), so the groups appear in that order.
                If P_Tgt1.Rows > 1 Then P_Tgt1.FixedRows = 1 : P_Tgt1.Col = 0 : P_Tgt1.Sort = 1


                ' Each P_Tgt1 row becomes one group. With Check1 unticked, a yellow heading row
                ' carrying its column 0 text starts the group, and the group's products then begin
                ' again at output column 0.
                For xcnt1 = 1 To P_Tgt1.Rows - 1
                    If SK_FrmCusparty.Check1.Checked = 0 Then
                        XNEW = .Rows
                        .Rows = XNEW + 1
                        .TextMatrix(XNEW, 0) = P_Tgt1.TextMatrix(xcnt1, 0)
                        .Row = XNEW : .Col = 0 : .CellBackColor = Color.Yellow
                        UPR = 0
                    End If

                    ' The row's amount is chosen with the same column 23 to 26 flags as above.
                    ' Rows whose amount equals the group value in P_Tgt1 column 1 are laid out
                    ' across the output row.
                    For xRow = 1 To P_Tgt.Rows - 1
                        P_Txt = 0
                        If Val(P_Tgt.TextMatrix(xRow, 23)) > 0 Then
                            P_Txt = Val(P_Tgt.TextMatrix(xRow, 19))
                            P_SplName = P_Tgt.TextMatrix(xRow, 6)
                        End If
                        If Val(P_Tgt.TextMatrix(xRow, 24)) > 0 Then
                            P_Txt = Val(P_Tgt.TextMatrix(xRow, 20))
                            P_SplName = P_Tgt.TextMatrix(xRow, 8)
                        End If
                        If Val(P_Tgt.TextMatrix(xRow, 25)) > 0 Then
                            P_Txt = Val(P_Tgt.TextMatrix(xRow, 21))
                            P_SplName = P_Tgt.TextMatrix(xRow, 10)
                        End If
                        If Val(P_Tgt.TextMatrix(xRow, 26)) > 0 Then
                            P_Txt = Val(P_Tgt.TextMatrix(xRow, 22))
                            P_SplName = P_Tgt.TextMatrix(xRow, 12)
                        End If
                        ' UPR is the next free output column, and a new output row starts only
                        ' when UPR is 0. The product name and each ticked field (packing from
                        ' column 13, company 18, order qty 4, rate 14, amount 16) fill the
                        ' following cells. A blank column only advances UPR, and an empty company
                        ' cell still takes its column. Example: with six columns, the first
                        ' product fills columns 0 to 2 and the second fills 3 to 5. UPR 6 then
                        ' wraps to 0, so the third product opens a new row.
                        If Val(P_Txt) = Val(P_Tgt1.TextMatrix(xcnt1, 1)) Then
                            If UPR = 0 Then
                                XNEW = .Rows
                                .Rows = XNEW + 1
                            End If
                            .TextMatrix(XNEW, UPR) = P_Tgt.TextMatrix(xRow, 0)
                            UPR = UPR + 1
                            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(xRow, 1) = 1 Then
                                .TextMatrix(XNEW, UPR) = P_Tgt.TextMatrix(xRow, 13)
                                UPR = UPR + 1
                            End If
                            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(xRow, 2) = 1 Then
                                If P_Tgt.TextMatrix(xRow, 18) <> "" Then .TextMatrix(XNEW, UPR) = P_Tgt.TextMatrix(xRow, 18)
                                UPR = UPR + 1
                            End If
                            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(xRow, 3) = 1 Then .TextMatrix(XNEW, UPR) = P_Tgt.TextMatrix(xRow, 4) : UPR = UPR + 1
                            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(xRow, 4) = 1 Then .TextMatrix(XNEW, UPR) = P_Tgt.TextMatrix(xRow, 14) : UPR = UPR + 1
                            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(xRow, 5) = 1 Then .TextMatrix(XNEW, UPR) = P_Tgt.TextMatrix(xRow, 16) : UPR = UPR + 1
                            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(xRow, 6) = 1 Then UPR = UPR + 1
                            If UPR > .Cols - 1 Then UPR = 0
                        End If
                    Next
                Next
            End If
        End With
        ' The dialog is closed only after every read of its grids and check boxes above.
        SK_FrmCusparty.Close()

        ' In the branch that ran the supplier selection, SK_OrderSplSel is called twice with code
        ' 114 on row 1, column 5. l_Col is 0 here, so column 1 of whichever row is then current
        ' gets OLE colour &HFF00 (green).
        If Fcol = 1 Then
            P_Tgt.Col = 5 : P_Tgt.Row = 1
            Call SK_OrderSplSel(SK_FrmOrder, 114, P_Tgt)
            Call SK_OrderSplSel(SK_FrmOrder, 114, P_Tgt)

            P_Tgt.Col = Val(l_Col) + 1
            P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End If
        ' One empty row is appended, the first row is fixed as the header, and the cursor is
        ' placed at row 1, column 0 before the form is shown.
        frm.MSHFlexGrid1.Rows = frm.MSHFlexGrid1.Rows + 1
        frm.MSHFlexGrid1.FixedRows = 1
        frm.MSHFlexGrid1.Row = 1
        frm.MSHFlexGrid1.Col = 0
        frm.Show()
        ' Clearing frm drops only this local reference; the shown default instance stays open.
        frm = Nothing

        ' The remaining lines reset locals to their defaults. The function sets no return value.
        XCOL = Nothing
        XCNT = Nothing
        UPR = Nothing
        Tmp_Dt = Nothing
        Tmp_psTmp = Nothing
        tmp_deltot1 = Nothing
        Tmp_Amt = Nothing
        P_Txt = Nothing
        Tmp_AmtTmp = Nothing
        xcnt1 = Nothing
        Tmp_deltot = Nothing
        xRow = Nothing
        XSNO = Nothing
        TOTROWS = Nothing
        XNEW = Nothing
        l_Col = Nothing
        Tmp_Sel = Nothing
        Tmp_selType = Nothing
        OrdQtycol = Nothing
        Seltype = Nothing
        Fcol = Nothing
        SK_iEstParty1 = Nothing
        SK_iEstParty2 = Nothing
        SK_iEstParty3 = Nothing
        SK_iEstParty4 = Nothing
        SelOrderByMaster = Nothing
    End Function

End Module
