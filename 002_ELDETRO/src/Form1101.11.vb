' Handles the transfer-out entry form's grids, lists and expiry box. A right click on Grid1 reads
' the scheme and purchase-rate flags from parameter2 into popup menu check marks. Grid2 is a
' lookup list: Enter copies the chosen batch row into the entry boxes and Escape dismisses it.
' List37 keeps its parallel lists on the same row. ListGrid holds the entered product rows:
' double-click or Enter checks the invoice lock, warns about free-scheme and packing/challan
' links, undoes any packing manipulation, then passes the row to TransferOutListProdAddUp, while
' other typed keys build an incremental search text in Label22. Every handler starts with On Error
' Resume Next, so a failing statement is skipped and the handler carries on.
Imports System.data.SqlClient
Imports Newtonsoft.Json
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Linq
Imports System.Net.Http
Imports System.Data.OleDb
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

#Region "  ********** 1.0  Event Handler federation * Belongs to Form Events ***********"
    ''' <summary>
    ''' Right-click handler that reads stored flags into the popup menu's Scheme and Purchase check
    ''' marks, then adjusts menu item visibility for the admin group or the Programmer operator.
    ''' </summary>
    Private Sub Grid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles Grid1.MouseDownEvent
        On Error Resume Next
        Dim l_rs As ADODB.Recordset
        Dim l_Str As String
        Dim l_Count As Integer
        Dim l_CurrentGroup As String
        l_rs = New ADODB.Recordset
        l_Count = 0
        l_Str = String.Empty
        l_CurrentGroup = String.Empty
        l_Str = "select ucase(fieldname1) as fldname,FieldValue1 from parameter2 where FieldName1 in ('SCHEME','PURCHASERATE' And FiledUsedName='Transferout')"
        l_rs.Open(l_Str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic, -1)
        ' Both flags come from one static recordset. Filter narrows the visible rows, and
        ' RecordCount then counts only the filtered rows, so one query serves both menu items.
        l_rs.Filter = "fldname = 'SCHEME'"
        l_Count = l_rs.RecordCount
        If l_Count > 0 Then
            ' A stored value of -1 (VB True) means checked. When no SCHEME row is found, the item
            ' defaults to checked.
            If l_rs.Fields("FieldValue1").Value = -1 Then
                PopupMenuFrm1.mnu4Scheme.Checked = True
            Else
                PopupMenuFrm1.mnu4Scheme.Checked = False
            End If
        Else
            PopupMenuFrm1.mnu4Scheme.Checked = True
        End If
        ' The filter is cleared before the next one is applied, so PURCHASERATE is looked up over
        ' the whole result rather than inside the SCHEME subset. A missing row again defaults to
        ' checked.
        l_rs.Filter = ""
        l_rs.Filter = "fldname = 'PURCHASERATE'"
        l_Count = l_rs.RecordCount
        If l_Count > 0 Then
            If l_rs.Fields("FieldValue1").Value = -1 Then
                PopupMenuFrm1.mnu4Purchase.Checked = True
            Else
                PopupMenuFrm1.mnu4Purchase.Checked = False
            End If
        Else
            PopupMenuFrm1.mnu4Purchase.Checked = True
        End If

        If IsNothing(l_rs) = False Then l_rs.Close()
        ' The menu visibility changes are reached only by the admin group (compared trimmed and
        ' lower-cased) or by the operator literally named Programmer. They also need button 2, the
        ' right mouse button.
        l_CurrentGroup = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
        If l_CurrentGroup.Trim.ToLower = "admin" Or LoginOperator = "Programmer" Then
            If eventArgs.button = 2 Then
                If PopupMenuFrm1.mnupopupmenu4Format.Visible = True Then
                    If Not PopupMenuFrm1.mnupopupmenu4Format.Visible Then
                        PopupMenuFrm1.mnu4Scheme.Visible = True
                        PopupMenuFrm1.mnu4Purchase.Visible = True
                        PopupMenuFrm1.mnu4NetRate.Visible = True
                        PopupMenuFrm1.pmsmfg.Visible = False
                        PopupMenuFrm1.pmsexptoprint.Visible = False
                    End If
                End If

            End If
        End If

        l_rs = Nothing
        l_Count = 0
        l_Str = Nothing
        l_CurrentGroup = Nothing
    End Sub
    Private Sub Grid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grid1.SelChange
        On Error Resume Next
        ' Only a white cell is turned lime, so cells already given another colour keep it when
        ' selected.
        If Grid1.CellBackColor.Equals(Color.White) Then
            Grid1.CellBackColor = Color.Lime
        End If
    End Sub
    Private Sub Grid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Grid2.KeyDownEvent

        On Error Resume Next

        ' Key code 27 is Escape. It hides the lookup grid and returns focus to Combo8 without
        ' copying anything.
        If eventArgs.keyCode = 27 Then
            Combo8.Focus()
            Grid2.Visible = 0
        End If

    End Sub
    ''' <summary>
    ''' Enter on the batch lookup grid copies the current row into the entry boxes, then clears and
    ''' hides the grid and moves focus to Text62.
    ''' </summary>
    Private Sub Grid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Grid2.KeyPressEvent
        On Error Resume Next
        Dim l_LoopI As Integer
        Dim l_Packing As Integer
        Dim l_txtgrid2row As Integer
        Dim l_column As Integer
        If eventArgs.keyAscii = 13 Then
            l_column = 0
            Grid2.Col = l_column
            l_txtgrid2row = Grid2.Row
            If l_column = 0 Then
                Grid2.Col = 0
                Grid2.Row = l_txtgrid2row
                l_Packing = Val(Grid2.Text)
                Text71.Text = Grid2.get_TextMatrix(l_txtgrid2row, 2)
                ' The column layout depends on the grid's width. With 13 or more columns, the rate
                ' is in column 5 and the expiry in column 12, and columns 7, 11 and 6 fill Text77,
                ' Text62 and Text72. With fewer columns, the expiry is in column 4 and the rate in
                ' column 5 when expiry dates are used. Otherwise the rate is in column 4 and
                ' Text62 comes from column 10.
                If Grid2.Cols >= 13 Then
                    If Combo13.Text = "Price Diff." Then
                        ' In "Price Diff." mode the rate goes into both Text76 and Text75,
                        ' otherwise only into Text76. Format "########0.00" gives two decimals, so
                        ' 12.5 becomes "12.50", and a non-numeric cell gives "0.00" through Val.
                        Text76.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 5)), "########0.00")
                        Text75.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 5)), "########0.00")
                    Else
                        Text76.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 5)), "########0.00")
                    End If
                    l_LoopI = 0
                    ' l_LoopI records whether the expiry box was filled. If CDate fails, the error
                    ' is skipped, the box keeps its old text and l_LoopI is still set to 1.
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        MaskEdBox1.Text = Format(CDate(Grid2.get_TextMatrix(l_txtgrid2row, 12)), "MM/yyyy")
                        l_LoopI = 1
                    End If
                    Text77.Text = Grid2.get_TextMatrix(l_txtgrid2row, 7)
                    Text62.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 11)), "########0.00")
                    Text72.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 6)), "########0.00")
                Else
                    l_LoopI = 0
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        MaskEdBox1.Text = Format(CDate(Grid2.get_TextMatrix(l_txtgrid2row, 4)), "MM/yyyy")
                        l_LoopI = 1
                        If Combo13.Text = "Price Diff." Then
                            Text76.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 5)), "########0.00")
                            Text75.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 5)), "########0.00")
                        Else
                            Text76.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 5)), "########0.00")
                        End If
                        Text62.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 11)), "########0.00")
                    Else
                        If Combo13.Text = "Price Diff." Then
                            Text76.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 4)), "########0.00")
                            Text75.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 4)), "########0.00")
                        Else
                            Text76.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 4)), "########0.00")
                        End If
                        Text62.Text = Format(Val(Grid2.get_TextMatrix(l_txtgrid2row, 10)), "########0.00")
                    End If
                End If
                ' When no expiry was filled, the mask is removed first so the empty text can be
                ' assigned, then "##/####" is restored, leaving a blank month/year box.
                If l_LoopI = 0 Then
                    MaskEdBox1.Mask = ""
                    MaskEdBox1.Text = ""
                    MaskEdBox1.Mask = "##/####"
                End If
                Text62.Focus()
                Grid2.Clear()
                Grid2.Visible = 0
            End If
        End If
        l_LoopI = 0
        l_Packing = 0
        l_txtgrid2row = 0
        l_column = 0
    End Sub
    Private Sub List37_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List37.DoubleClick
        On Error Resume Next
        ' Double-click hands the whole form to ToutReturnListAddup, which works on the current
        ' list selection.
        ToutReturnListAddup(Me)
    End Sub
    Private Sub List37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List37.KeyDown
        On Error Resume Next
        Dim l_Cnt As Integer
        ' Ctrl+A or Shift+F9 jumps to Combo13.
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A) Or (eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9) Then Combo13.Focus()
        ' KeyDown fires before List37 moves its own selection. The 14 companion lists are
        ' therefore set to List37's index plus one, the row List37 is about to reach. At the last
        ' row, the out-of-range index raises errors that are skipped.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            l_Cnt = List37.SelectedIndex
            l_Cnt = l_Cnt + 1
            List36.SelectedIndex = l_Cnt
            List31.SelectedIndex = l_Cnt
            List38.SelectedIndex = l_Cnt
            List32.SelectedIndex = l_Cnt
            List40.SelectedIndex = l_Cnt
            List35.SelectedIndex = l_Cnt
            List34.SelectedIndex = l_Cnt
            List28.SelectedIndex = l_Cnt
            List26.SelectedIndex = l_Cnt
            List33.SelectedIndex = l_Cnt
            List30.SelectedIndex = l_Cnt
            List25.SelectedIndex = l_Cnt
            List21.SelectedIndex = l_Cnt
            List24.SelectedIndex = l_Cnt
        End If
        ' Up arrow mirrors Down with index minus one. At the first row this gives -1, which clears
        ' the companion lists' selection.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            l_Cnt = List37.SelectedIndex
            l_Cnt = l_Cnt - 1
            List36.SelectedIndex = l_Cnt
            List31.SelectedIndex = l_Cnt
            List38.SelectedIndex = l_Cnt
            List32.SelectedIndex = l_Cnt
            List40.SelectedIndex = l_Cnt
            List35.SelectedIndex = l_Cnt
            List34.SelectedIndex = l_Cnt
            List28.SelectedIndex = l_Cnt
            List26.SelectedIndex = l_Cnt
            List33.SelectedIndex = l_Cnt
            List30.SelectedIndex = l_Cnt
            List25.SelectedIndex = l_Cnt
            List21.SelectedIndex = l_Cnt
            List24.SelectedIndex = l_Cnt
        End If
        l_Cnt = 0
    End Sub
    Private Sub List37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List37.KeyPress
        On Error Resume Next
        ' Character code 13 is Enter, which does the same add-up as a double-click.
        If Asc(eventArgs.KeyChar) = 13 Then ToutReturnListAddup(Me)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Double-click opens a product row for editing. It refuses when the invoice is locked, asks
    ''' before breaking free-scheme or packing/challan links, then passes the row to
    ''' TransferOutListProdAddUp.
    ''' </summary>
    Private Sub ListGrid_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.DblClick
        On Error Resume Next
        Dim l_txtgrid2row As Integer
        Dim l_Str As String = String.Empty
        Dim l_RowIndex As Integer
        Dim l_Code As Integer
        Dim l_Rs As String
        Dim l_Joiner As String
        Dim l_BatchNo As String = ""
        Dim l_BatchId As Integer
        Dim l_PurchaseRate As Double
        Dim l_ConvertPack As Integer
        Dim l_ConvColCount As Integer

        ' The lock key is "transferout" plus the invoice number in Text5, checked against this
        ' window's handle. Another window or user holding the same invoice blocks the edit.
        Dim l_UsedInvoice As Boolean = SK_ModFunctions.asCheckUsedInvoice("transferout" & Text5.Text, Me.Handle.ToInt32)
        If l_UsedInvoice = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Exit Sub
        End If
        ' lval receives the 1-based row number, so ListGrid row 0 gives lval = 1.
        lval = ListGrid.Row + 1
        l_RowIndex = ListGrid.Row
        ' A non-blank column 39 marks the row as the free item of the row above it. The warning
        ' names both products, and DefaultButton2 makes No the default answer.
        If ListGrid.get_TextMatrix(l_RowIndex, 39).Trim <> "" Then
            l_Str = "Caution!!!" & vbCr & "Product Name: " & ListGrid.get_TextMatrix(l_RowIndex, 0) & " is free with Product Name: " & ListGrid.get_TextMatrix(l_RowIndex - 1, 0) & vbCr & "If you edit this free product then the scheme will be removed from Product Name: " & ListGrid.get_TextMatrix(l_RowIndex - 1, 0) & vbCr & "and Product Name (which is free): " & ListGrid.get_TextMatrix(l_RowIndex, 0) & " will be treated as normal product!" & vbCr & vbCr & "Continue ?"
            If MsgBox(l_Str, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Product Removal Caution") = MsgBoxResult.No Then Exit Sub
        End If
        ' A non-blank column 39 on the next row means the current row carries a free item.
        ' Confirming the edit blanks that marker, which unlinks the free product from the scheme.
        If ListGrid.Rows > l_RowIndex + 1 Then
            If ListGrid.get_TextMatrix(l_RowIndex + 1, 39).Trim <> "" Then
                l_Str = "Caution!!!" & vbCr & "Product Name: " & ListGrid.get_TextMatrix(l_RowIndex, 0) & " has a free product Product Name: " & ListGrid.get_TextMatrix(l_RowIndex + 1, 0) & vbCr & "If you edit this product then the scheme link will be removed and shceme could not be availed for the selected product!" & vbCr & vbCr & "Continue ?"
                If MsgBox(l_Str, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Product Removal Caution") = MsgBoxResult.No Then Exit Sub
                ListGrid.set_TextMatrix(l_RowIndex + 1, 39, "")
            End If
        End If

        ' Packing/challan handling applies only when lblPackConversion shows 1. A positive column
        ' 32 means the row was converted from a packing/challan.
        If Val(lblPackConversion.Text) = 1 Then
            l_txtgrid2row = ListGrid.Row
            l_ConvertPack = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 32))
            If l_ConvertPack > 0 Then
                l_Str = "Caution!!!" & vbCr & _
                        "Product Name: " & ListGrid.get_TextMatrix(l_txtgrid2row, 0) & " and Batch No: " & ListGrid.get_TextMatrix(l_txtgrid2row, 1) & vbCr & _
                        "which you want to edit has been converted from Packing/Challan. " & vbCr & vbCr & _
                        "If you edit this product then its link with Packing/Challan will be removed " & vbCr & _
                        "and while Accepting/Modifying, Stock will be manipulated." & vbCr & vbCr & "Continue ?"
                If MsgBox(l_Str, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Packing/Challan Product Manipulation") = MsgBoxResult.No Then Exit Sub
                l_ConvertPack = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 32))
                l_PurchaseRate = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 4))
                ' In Accept mode the rate sent on and matched in ConvGrid is 0 instead of column
                ' 4's purchase rate.
                If Command2.Text = "&Accept" Then l_PurchaseRate = 0
                l_Joiner = Text5.Text.Trim
                l_Rs = "TOUT"
                l_Code = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 23))
                l_BatchNo = ListGrid.get_TextMatrix(l_txtgrid2row, 1)
                l_BatchId = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 22))
                ' Stock adjustment is delegated with the source tag "TOUT", the invoice number,
                ' the product code from column 23 and the batch from column 1.
                PmsUtl.asManipulatePacking(l_ConvertPack, l_PurchaseRate, l_Joiner, l_Rs, l_Code, l_BatchNo)
                ' ConvGrid rows matching all four keys (conversion number, code, batch and rate)
                ' are blanked in columns 0 to 6 rather than removed, so the grid keeps its row
                ' count. For example, in Accept mode only rows whose column 3 reads as 0 can
                ' match.
                For l_ConvColCount = 0 To ConvGrid.Rows - 1
                    If l_ConvertPack = Val(ConvGrid.get_TextMatrix(l_ConvColCount, 0)) And l_Code = Val(ConvGrid.get_TextMatrix(l_ConvColCount, 1)) And l_BatchNo = ConvGrid.get_TextMatrix(l_ConvColCount, 2) And l_PurchaseRate = Val(ConvGrid.get_TextMatrix(l_ConvColCount, 3)) Then
                        ConvGrid.set_TextMatrix(l_ConvColCount, 0, "")
                        ConvGrid.set_TextMatrix(l_ConvColCount, 1, "")
                        ConvGrid.set_TextMatrix(l_ConvColCount, 2, "")
                        ConvGrid.set_TextMatrix(l_ConvColCount, 3, "")
                        ConvGrid.set_TextMatrix(l_ConvColCount, 4, "")
                        ConvGrid.set_TextMatrix(l_ConvColCount, 5, "")
                        ConvGrid.set_TextMatrix(l_ConvColCount, 6, "")
                    End If
                Next
                ' Clearing columns 32 and 36 removes the row's packing link, so a later edit does
                ' not show this warning again.
                ListGrid.set_TextMatrix(l_txtgrid2row, 32, "")
                ListGrid.set_TextMatrix(l_txtgrid2row, 36, "")
            End If
        End If
        TransferOutListProdAddUp(Me)

        l_ConvertPack = 0
        l_txtgrid2row = 0
        l_PurchaseRate = 0
        l_Joiner = Nothing
        l_Rs = Nothing
        l_Code = 0
        l_BatchId = 0
        l_BatchNo = Nothing
        l_Str = Nothing
        l_RowIndex = 0
        l_ConvColCount = 0
    End Sub
    Private Sub ListGrid_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.Enter
        On Error Resume Next
        Dim l_TooRowNo As Integer

        ' Both branches use 6, so the threshold is always 6 rows. At that size both scrollbars (3)
        ' are shown instead of horizontal only (1).
        If PMSFullScreen Then l_TooRowNo = 6 Else l_TooRowNo = 6
        If ListGrid.Rows >= l_TooRowNo Then
            ListGrid.ScrollBars = 3
            ' Column 8 is narrowed by 250 twips to make room for the vertical scrollbar.
            ' ListGrid_Leave adds the same 250 back under the same row test, so the two must stay
            ' paired or column 8 drifts in width.
            ListGrid.set_ColWidth(8, ListGrid.get_ColWidth(8) - 250)
        Else
            ListGrid.ScrollBars = 1
        End If
        ListGrid.BringToFront()
        ' Label22 shows the incremental search text that ListGrid_KeyPressEvent builds.
        Label22.Visible = True
        l_TooRowNo = 0
    End Sub
    Private Sub ListGrid_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles ListGrid.KeyDownEvent
        On Error Resume Next
        Dim col As Integer
        ' Shift value 2 is Ctrl, so Ctrl+A or plain F9 (key code 120) moves to the product entry
        ' box.
        If (eventArgs.shift = 2 And eventArgs.keyCode = 65) Or (eventArgs.shift = 0 And eventArgs.keyCode = 120) Then
            TextPrd.Focus()
        End If
        ' Plain Delete (46) calls ToutListProdDelete. Ctrl+Delete calls TransferOutListProdDelete,
        ' and only after the same invoice lock check as editing.
        If eventArgs.shift = 0 And eventArgs.keyCode = 46 Then ToutListProdDelete(Me)
        If eventArgs.shift = 2 And eventArgs.keyCode = 46 Then
            Dim l_UsedInvoice As Boolean = SK_ModFunctions.asCheckUsedInvoice("transferout" & Text5.Text, Me.Handle.ToInt32)
            If l_UsedInvoice = True Then
                MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
                Exit Sub
            End If
            TransferOutListProdDelete(Me)
        End If
        ' Left or Right arrow freezes column 0 so the product name stays visible while scrolling.
        ' Pressing Left while on column 1 unfreezes it so column 0 can be reached.
        If eventArgs.keyCode = 37 Or eventArgs.keyCode = 39 Then
            col = ListGrid.Col
            If eventArgs.keyCode = 37 And col = 1 Then
                ListGrid.FixedCols = 0
            Else
                ListGrid.FixedCols = 1
                ListGrid.set_ColAlignmentFixed(0, 1)
            End If
            ListGrid.SelectionMode = 0
        End If
        col = 0
    End Sub
    ''' <summary>
    ''' Enter edits the current row, Escape leaves the grid, Backspace and printable keys drive the
    ''' incremental search, and Tab is ignored.
    ''' </summary>
    Private Sub ListGrid_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles ListGrid.KeyPressEvent
        On Error Resume Next
        Dim l_Strl As Integer
        Dim ik As Integer
        Dim l_txtgrid2row As Integer
        Dim l_Str As String = String.Empty
        Dim l_Code As Integer
        Dim l_Rs As String = String.Empty
        Dim l_Joiner As String = String.Empty
        Dim l_BatchNo As String = ""
        Dim l_BatchId As Integer
        Dim l_PurchaseRate As Double
        Dim l_ConvertPack As Integer
        Dim l_ConvColCount As Integer
        ' The Enter path repeats the double-click flow except for the free-scheme warnings: lock
        ' check, lval, packing unlink and ConvGrid blanking, then TransferOutListProdAddUp.
        If eventArgs.keyAscii = 13 Then
            Dim l_UsedInvoice As Boolean = SK_ModFunctions.asCheckUsedInvoice("transferout" & Text5.Text, Me.Handle.ToInt32)

            If l_UsedInvoice = True Then
                MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
                Exit Sub
            End If
            lval = ListGrid.Row + 1
            If Val(lblPackConversion.Text) = 1 Then
                l_txtgrid2row = ListGrid.Row
                l_ConvertPack = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 32))
                If l_ConvertPack > 0 Then
                    l_Str = "Caution!!!" & vbCr & _
                            "Product Name: " & ListGrid.get_TextMatrix(l_txtgrid2row, 0) & " and Batch No: " & ListGrid.get_TextMatrix(l_txtgrid2row, 1) & vbCr & _
                            "which you want to edit has been converted from Packing/Challan. " & vbCr & vbCr & _
                            "If you edit this product then its link with Packing/Challan will be removed " & vbCr & _
                            "and while Accepting/Modifying, Stock will be manipulated." & vbCr & vbCr & "Continue ?"
                    If MsgBox(l_Str, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Packing/Challan Product Manipulation") = MsgBoxResult.No Then Exit Sub
                    l_ConvertPack = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 32))
                    l_PurchaseRate = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 4))
                    If Command2.Text = "&Accept" Then l_PurchaseRate = 0
                    l_Joiner = Text5.Text.Trim
                    l_Rs = "TOUT"
                    l_Code = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 23))
                    l_BatchNo = ListGrid.get_TextMatrix(l_txtgrid2row, 1)
                    l_BatchId = Val(ListGrid.get_TextMatrix(l_txtgrid2row, 22))
                    PmsUtl.asManipulatePacking(l_ConvertPack, l_PurchaseRate, l_Joiner, l_Rs, l_Code, l_BatchNo)
                    For l_ConvColCount = 0 To ConvGrid.Rows - 1
                        If l_ConvertPack = Val(ConvGrid.get_TextMatrix(l_ConvColCount, 0)) And l_Code = Val(ConvGrid.get_TextMatrix(l_ConvColCount, 1)) And l_BatchNo = ConvGrid.get_TextMatrix(l_ConvColCount, 2) And l_PurchaseRate = Val(ConvGrid.get_TextMatrix(l_ConvColCount, 3)) Then
                            ConvGrid.set_TextMatrix(l_ConvColCount, 0, "")
                            ConvGrid.set_TextMatrix(l_ConvColCount, 1, "")
                            ConvGrid.set_TextMatrix(l_ConvColCount, 2, "")
                            ConvGrid.set_TextMatrix(l_ConvColCount, 3, "")
                            ConvGrid.set_TextMatrix(l_ConvColCount, 4, "")
                            ConvGrid.set_TextMatrix(l_ConvColCount, 5, "")
                            ConvGrid.set_TextMatrix(l_ConvColCount, 6, "")
                        End If
                    Next
                    ListGrid.set_TextMatrix(l_txtgrid2row, 32, "")
                    ListGrid.set_TextMatrix(l_txtgrid2row, 36, "")
                End If
            End If
            TransferOutListProdAddUp(Me)
        End If
        If eventArgs.keyAscii = 27 Then
            ' When qw is set, Escape only resets it and focus stays. Otherwise focus goes to
            ' Command4 if the grid has rows, or to Command3 when it is empty.
            If qw = True Then
                qw = False
            Else
                If ListGrid.Rows > 0 Then Command4.Focus() Else Command3.Focus()
            End If
        End If
        ' Enter, Tab and Escape fall through without touching the search text.
        Select Case eventArgs.keyAscii
            Case 13
            Case 9
            Case 27
            Case 8
                ' Backspace drops the last character of the trimmed search text, for example "AB"
                ' becomes "A", then re-runs the search on the current column. Tag keeps the
                ' shortened text.
                l_Strl = Label22.Text.Trim.Length
                If l_Strl > 0 Then
                    ik = l_Strl - 1
                    Label22.Text = Microsoft.VisualBasic.Left(Trim(Label22.Text), ik)
                    Label22.Text = Label22.Text.ToUpper
                End If
                If Label22.Text.Trim = "" Then
                    Label22.Text = ""
                End If
                Call SK_ResetgridtextMultiColWnd_ListGrid(ListGrid, Label22, ListGrid.Col, Label34)
                Label22.Tag = Label22.Text
            Case Else
                ' Any other key is appended in upper case, so typing a then b gives "AB". The
                ' search is re-run and Tag is cleared, telling this path apart from Backspace.
                Label22.Text = Label22.Text & Chr(eventArgs.keyAscii)
                Label22.Text = Label22.Text.ToUpper
                If Label22.Text.Trim = "" Then
                    Label22.Text = ""
                End If
                Call SK_ResetgridtextMultiColWnd_ListGrid(ListGrid, Label22, ListGrid.Col, Label34)
                Label22.Tag = ""
        End Select
        l_Strl = 0
        ik = 0
        l_txtgrid2row = 0
        l_Str = Nothing
        l_Code = 0
        l_Rs = Nothing
        l_Joiner = Nothing
        l_BatchId = 0
        l_BatchNo = Nothing
        l_PurchaseRate = 0
        l_ConvertPack = 0
        l_ConvColCount = 0
    End Sub
    Private Sub ListGrid_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.LeaveCell
        On Error Resume Next
        ' Undoes the lime highlight set by ListGrid_SelChange when the cursor moves off a cell.
        If ListGrid.CellBackColor.Equals(Color.Lime) Then
            ListGrid.CellBackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Leaving the grid unfreezes column 0, hides the scrollbars, gives back the 250 twips taken by
    ''' ListGrid_Enter and clears the search labels.
    ''' </summary>
    Private Sub ListGrid_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.Leave
        On Error Resume Next
        Dim l_TooRowNo As Integer
        If ListGrid.FixedCols > 0 Then
            ListGrid.FixedCols = 0
            ListGrid.set_ColAlignment(0, 1)
        End If
        ListGrid.ScrollBars = 0
        If PMSFullScreen Then l_TooRowNo = 6 Else l_TooRowNo = 6
        If ListGrid.Rows >= l_TooRowNo Then
            ListGrid.set_ColWidth(8, ListGrid.get_ColWidth(8) + 250)
        End If
        ' When Text34 reads 0, a vertical scrollbar is shown. If row 0 is scrolled out of view the
        ' grid returns to the top; otherwise the last row is selected and scrolled up as the top
        ' row.
        If Val(Text34.Text) = 0 Then
            ListGrid.ScrollBars = 2
            If ListGrid.get_RowIsVisible(0) = False Then
                ListGrid.TopRow = 0
            Else
                ListGrid.Row = ListGrid.Rows - 1
                ListGrid.TopRow = ListGrid.Row
            End If
        End If
        ListGrid.Refresh()
        Label22.Text = ""
        Label34.Text = ""
        Label22.Tag = ""
        Label34.Tag = ""
        Label22.Visible = False
        l_TooRowNo = 0
    End Sub
    Private Sub ListGrid_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles ListGrid.MouseDownEvent
        On Error Resume Next
        ' Right clicks on the product grid only show a message; no menu is opened.
        If eventArgs.button = 2 Then MsgBox("Right Click Not Allowed ", MsgBoxStyle.Critical)
    End Sub
    Private Sub ListGrid_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.SelChange
        On Error Resume Next
        Dim l_Col As Integer
        l_Col = ListGrid.Col
        ' With frozen columns, only a column index greater than FixedCols is highlighted. With
        ' FixedCols = 1, columns 0 and 1 stay unhighlighted and column 2 turns lime.
        If ListGrid.FixedCols > 0 Then
            If l_Col > ListGrid.FixedCols Then
                If ListGrid.CellBackColor.Equals(Color.White) Then
                    ListGrid.CellBackColor = Color.Lime
                End If
            End If
        Else
            If ListGrid.CellBackColor.Equals(Color.White) Then
                ListGrid.CellBackColor = Color.Lime
            End If
        End If
        l_Col = 0
    End Sub
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        Dim l_MaskLen As Integer
        ' Selects all of the trimmed text from the start, so typing replaces it. A 7-character
        ' entry selects 7 characters, and an empty box leaves the caret as it is.
        l_MaskLen = MaskEdBox1.Text.Trim.Length
        If l_MaskLen > 0 Then
            MaskEdBox1.SelectionStart = 0
            MaskEdBox1.SelectionLength = l_MaskLen
        End If
        l_MaskLen = 0
    End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        ' Key code 38 is Up arrow, which is handed to DateFormatDll.Module1.Keyb with the key
        ' event.
        If eventArgs.KeyCode = 38 Then DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

#End Region

End Class
