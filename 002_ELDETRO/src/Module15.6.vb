' Builds a purchase-order list on Form1001 from the product and stock tables through DAO
' recordsets, and lets the user type quantities into a product grid. OrderGenerationMin walks the
' products, sums each one's stock, and appends a row to MSHFlexList for each product whose stock
' is at or below its minimum. The SK_ routines work on MSHFlexGrid1: keystrokes edit column 3 and
' re-total it into Label13, rows can be removed by shifting, and SK_Transfertolist copies rows
' with a positive column-3 quantity into MSHFlexList. Both list-filling routines share one
' row-placement rule driven by txtCind and update the running counters Text8, Text10 and Text12.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports DateFormatDll

Partial Module Module15

    ''' <summary>
    ''' Generates order lines by maximum quantity: each product with positive minimum and maximum
    ''' whose total stock has fallen to the minimum or below gets a list row ordering enough to
    ''' refill it to the maximum.
    ''' </summary>
    Public Sub OrderGenerationMin(ByVal Form1001 As Form1001)
        ' Any failing statement is skipped and execution carries on, so a failed field read leaves
        ' the variable holding its previous value.
        On Error Resume Next
        Dim QI, Qf As Double
        Dim PM, PO As Double
        Dim fld As String = String.Empty
        pms.Mytable8.Index = "product1"
        ' Text8 counts the rows added, Text10 sums their amounts and Text12 mirrors Text10; all
        ' are cleared so the totals start from zero.
        Form1001.Text8.Text = ""
        Form1001.Text9.Text = ""
        Form1001.Text11.Text = ""
        Form1001.Text12.Text = ""
        Form1001.Text10.Text = ""
        Dim pd As Object
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Sch2 As Double
        Dim pno1 As Long
        Dim rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim avgbillqty As Double
        Dim Rs6 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rs5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim name12 As Short
        Dim A1 As Short
        Dim blank As Boolean
        Dim EffectiveDate As Date = Format(CDate(Form1001.Text2.Text), "dd/MM/yyyy")
        If (Form1001.Combo3.Text = "") Then
            MsgBox("Please Select The Calculation Choice !!!")
            Form1001.Combo3.Focus()
            Exit Sub
        End If

        blank = IsMaskDateBlank(Form1001.MaskEdBox1)
        If blank = True Then
            MsgBox("Please Enter The Effective Date")
            Form1001.MaskEdBox1.Focus()
            Exit Sub
        End If

        If (Form1001.Combo3.Text = "") Then
            MsgBox("Please Select The Calculation Choice !!!")
            Form1001.Combo3.Focus()
            Exit Sub
        End If
        ' An empty or non-positive party number lists every product; a positive one keeps only
        ' products whose company equals it. For example, "12" gives "where company=12", and "abc"
        ' gives Val 0, so all products are listed.
        If Form1001.txtPartyNo.Text = "" Then
            rs5 = db.OpenRecordset("Select product.* from product order by pname", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            ' name12 is a Short, so a number above 32767 fails to convert; under Resume Next the
            ' assignment is skipped, name12 stays 0, and all products are listed.
            name12 = Val(Form1001.txtPartyNo.Text)
            If name12 > 0 Then
                rs5 = db.OpenRecordset("Select product.* from product where company=" & LTrim(RTrim(Str(name12))) & " order by pname", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Else
                rs5 = db.OpenRecordset("Select product.* from product order by pname", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
        End If
        ' Products are visited in name order.
        If rs5.RecordCount > 0 Then
            rs5.MoveFirst()
            Do While rs5.EOF = False
                pno1 = rs5.Fields("pno1").Value
                PM = rs5.Fields("maximum").Value
                PO = rs5.Fields("minimum").Value
                ' Totals quantity over every stock row of the product; the sum is Null when the
                ' product has no stock rows.
                Rs6 = db.OpenRecordset("Select sum(quantity) As qf from stock where pno1=" & LTrim(RTrim(pno1)), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                Qf = 0
                ' Null stock counts as zero, and negative stock is clamped to zero so the order
                ' never exceeds the maximum.
                If Not IsDBNull(Rs6.Fields("qf").Value) Then Qf = Rs6.Fields("qf").Value
                If Qf < 0 Then Qf = 0
                ' Example: minimum 10, maximum 50 and stock 8 give QI = 42; with stock 12 the
                ' product is skipped.
                If PO > 0 And PM > 0 Then
                    If Qf <= PO Then
                        QI = 0
                        QI = PM - Qf
                        ' The lowest-pno2 stock row supplies the rate columns read below.
                        Rs2 = db.OpenRecordset("Select stock.* from stock WHERE pno1=" & LTrim(RTrim(Str(pno1))) & " order by pno2 asc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        Sch2 = 0
                        Sch2 = (rs.Fields("scheme2").Value / rs.Fields("scheme1").Value) * pd
                        Sch2 = Math.Round(Sch2)
                        ' The calculation choice in Combo3 is used directly as a stock column
                        ' name. For example, maximum 50 and a value of 2.5 in that column give an
                        ' amount of 125.00.
                        fld = LTrim(RTrim(Form1001.Combo3.Text))
                        avgbillqty = 0
                        avgbillqty = PM * Rs2.Fields(fld).Value
                        ' Row placement: with txtCind empty the grid grows by one and the new last
                        ' row is written (5 rows become 6, and row 5 is filled). Otherwise the row
                        ' count is kept and the row number in txtCind is overwritten.
                        A1 = Form1001.MSHFlexList.Rows
                        If Form1001.txtCind.Text = "" Then
                            A1 = A1 + 1
                        End If
                        Form1001.MSHFlexList.Rows = A1
                        A1 = A1 - 1
                        If Not Form1001.txtCind.Text = "" Then A1 = Form1001.txtCind.Text
                        Form1001.MSHFlexList.FixedRows = 0
                        ' Columns filled are 0 name, 2 pack as "pack1 X pack2" (e.g. "10 X 15"), 3
                        ' quantity, 4 scheme, 5 purchase rate, 8 amount and 12 product number;
                        ' columns 1, 6 and 7 are left as they were.
                        Form1001.MSHFlexList.set_TextMatrix(A1, 0, rs5.Fields("pname").Value)
                        Form1001.MSHFlexList.set_TextMatrix(A1, 2, LTrim(RTrim(Str(rs5.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(rs5.Fields("pack2").Value))))
                        Form1001.MSHFlexList.set_TextMatrix(A1, 3, LTrim(RTrim(Str(QI))))
                        Form1001.MSHFlexList.set_TextMatrix(A1, 4, LTrim(RTrim(Str(Sch2))))
                        Form1001.MSHFlexList.set_TextMatrix(A1, 5, Format(Val(Rs2.Fields("purchaserate").Value), "########0.00"))
                        Form1001.MSHFlexList.set_TextMatrix(A1, 8, Format(Val(avgbillqty), "########0.00"))
                        Form1001.MSHFlexList.set_TextMatrix(A1, 9, " ")
                        Form1001.MSHFlexList.set_TextMatrix(A1, 10, 0)
                        Form1001.MSHFlexList.set_TextMatrix(A1, 11, " ")
                        Form1001.MSHFlexList.set_TextMatrix(A1, 12, LTrim(RTrim(Str(rs5.Fields("pno1").Value))))
                        ' Clearing txtCind means only the first product written can replace an
                        ' existing row; later ones append.
                        Form1001.txtCind.Text = ""
                        Form1001.MSHFlexList.FixedRows = 1
                        Form1001.Text8.Text = Val(Form1001.Text8.Text) + 1
                        Form1001.Text10.Text = Format((Val(Form1001.Text10.Text) + avgbillqty), "########0.00")
                        Form1001.Text12.Text = Format(Val(Form1001.Text10.Text), "########0.00")
                    End If
                End If
                rs5.MoveNext()
            Loop
        End If
        ' Shown even when no product qualified.
        MsgBox("Order Generation Is Completed By Maximum Qty")
        avgbillqty = 0
        fld = Nothing
        pd = Nothing
        rs = Nothing
        Sch2 = 0
        rs2 = Nothing
        QI = 0
        Qf = 0
        PO = 0
        PM = 0
        pno1 = Nothing
        blank = Nothing
    End Sub

    ''' <summary>
    ''' Removes the selected row by copying columns 0–4 of every later row up one place, then
    ''' dropping the last row. Example: with 5 rows and row 2 selected, row 3 moves to 2 and row 4
    ''' to 3, leaving 4 rows. Nothing happens with two or fewer rows, or when the last row is
    ''' selected.
    ''' </summary>
    Public Sub SK_RemoveProductgridItem(ByVal Form1001 As Form1001)
        On Error Resume Next
        With Form1001
            Dim row, Index As Integer
            Index = .MSHFlexGrid1.Row
            row = .MSHFlexGrid1.Rows

            If (row > 2) Then
                If (Index < row - 1) Then
                    While (Index <> row - 1)

                        .MSHFlexGrid1.set_TextMatrix(Index, 0, .MSHFlexGrid1.get_TextMatrix(Index + 1, 0))
                        .MSHFlexGrid1.set_TextMatrix(Index, 1, .MSHFlexGrid1.get_TextMatrix(Index + 1, 1))
                        .MSHFlexGrid1.set_TextMatrix(Index, 2, .MSHFlexGrid1.get_TextMatrix(Index + 1, 2))
                        .MSHFlexGrid1.set_TextMatrix(Index, 3, .MSHFlexGrid1.get_TextMatrix(Index + 1, 3))
                        .MSHFlexGrid1.set_TextMatrix(Index, 4, .MSHFlexGrid1.get_TextMatrix(Index + 1, 4))
                        Index = Index + 1
                    End While
                    .MSHFlexGrid1.Rows = row - 1
                End If
            End If
            .MSHFlexGrid1.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Clears the quantity in column 3 of the selected row, then re-totals column 3 over rows 1 to
    ''' Rows-1 into Label13. The header row, the last row and other columns are ignored.
    ''' </summary>
    Public Sub SK_DeletefromProductgrid(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim C6 As Double
        Dim rows, Index, col, i As Integer
        Dim G11 As Double
        With Form1001
            rows = .MSHFlexGrid1.Rows
            Index = .MSHFlexGrid1.Row
            col = .MSHFlexGrid1.Col
            If (Index < rows - 1) Then
                If (Index > 0) Then
                    ' col is an Integer; with Option Strict Off the string "3" is converted for a
                    ' numeric comparison.
                    If (col = "3") Then
                        .MSHFlexGrid1.set_TextMatrix(Index, col, "")
                        G11 = 0
                        For i = 1 To rows - 1
                            C6 = Val(.MSHFlexGrid1.get_TextMatrix(i, 3))
                            G11 = Val(G11) + Val(C6)
                        Next i
                        .Label13.Text = G11
                    End If
                End If
            End If
        End With
        C6 = Nothing
        i = Nothing
        G11 = Nothing
        col = Nothing
        Index = Nothing
        rows = Nothing
    End Sub

    ''' <summary>
    ''' Copies every MSHFlexGrid1 row with a positive quantity in column 3 into MSHFlexList, pricing
    ''' it from the Combo3 rate column, and then warns how many rows came out with a zero rate.
    ''' </summary>
    Public Sub SK_Transfertolist(ByVal Form1001 As Form1001)
        Dim cnt As Integer
        ' The handler resumes at the next statement, so a failing line is skipped as under Resume
        ' Next.
        On Error GoTo Err_
        Dim QI As Double
        Dim rs4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Index, PR As Integer
        Dim fld As String = String.Empty
        pms.Mytable8.Index = "product1"
        Dim rows As Integer
        Dim Amount As Double
        Dim qty As Short
        Dim StrAry As String()
        With Form1001
            rows = .MSHFlexGrid1.Rows
            fld = LTrim(RTrim(Form1001.Combo3.Text))
            ' The NETRATE choice reads the purchaserate column.
            If fld.ToUpper = "NETRATE" Then fld = "purchaserate"
            If (rows > 2) Then
                ' Rows 1 to Rows-2 are scanned, so the header and the final row are never
                ' transferred.
                For Index = 1 To rows - 2
                    If Val(.MSHFlexGrid1.get_TextMatrix(Index, 3)) > 0 Then
                        ' The number derived from column 0 by Cutting1 positions Mytable8 through
                        ' the product1 index set above. It also becomes the stock filter and the
                        ' value stored in column 12.
                        PR = Cutting1(.MSHFlexGrid1.get_TextMatrix(Index, 0))
                        pms.Mytable8.Seek("=", PR)
                        ' The column name is bracketed, and any "]" is stripped so the Combo3 text
                        ' cannot end the bracket early.
                        rs4 = db.OpenRecordset("Select stock.[" & Replace(fld, "]", "") & "] from stock WHERE pno1=" & LTrim(RTrim(Str(PR))) & " order by pno2 asc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        Amount = 0
                        QI = 0
                        QI = Val(.MSHFlexGrid1.get_TextMatrix(Index, 3))
                        ' The rate comes from the first stock row when it is nonzero, otherwise
                        ' from the product master. Example: quantity 4, stock rate 0 and master
                        ' rate 12.5 give an amount of 50.00.
                        If Val(rs4.Fields(fld).Value) <> 0 Then

                            Amount = QI * rs4.Fields(fld).Value
                        Else
                            Amount = QI * Val(pms.Mytable8.Fields(fld).Value)

                        End If

                        ' Same placement rule as in OrderGenerationMin: append unless txtCind
                        ' names a row to overwrite.
                        qty = .MSHFlexList.Rows
                        If Form1001.txtCind.Text = "" Then
                            qty = qty + 1
                        End If
                        .MSHFlexList.Rows = qty
                        qty = qty - 1
                        If Not Form1001.txtCind.Text = "" Then qty = Form1001.txtCind.Text
                        .MSHFlexList.FixedRows = 0
                        ' Only the text before the first double space of column 0 is kept as the
                        ' product name.
                        StrAry = Split(.MSHFlexGrid1.get_TextMatrix(Index, 0), "  ")
                        .MSHFlexList.set_TextMatrix(qty, 0, StrAry(0))

                        .MSHFlexList.set_TextMatrix(qty, 2, LTrim(RTrim(Str(pms.Mytable8.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(pms.Mytable8.Fields("pack2").Value))))
                        .MSHFlexList.set_TextMatrix(qty, 3, .MSHFlexGrid1.get_TextMatrix(Index, 3))
                        .MSHFlexList.set_TextMatrix(qty, 4, 0)
                        If Val(rs4.Fields(fld).Value) <> 0 Then
                            .MSHFlexList.set_TextMatrix(qty, 5, Format(Val((rs4.Fields(fld).Value)), "########0.00"))
                        Else
                            .MSHFlexList.set_TextMatrix(qty, 5, Format(Val((pms.Mytable8.Fields(fld).Value)), "########0.00"))

                        End If

                        ' Reads back the formatted rate, so rows whose rate is zero from both
                        ' sources are counted for the warning.
                        If Val(.MSHFlexList.get_TextMatrix(qty, 5)) = 0 Then
                            cnt = cnt + 1
                        End If
                        .MSHFlexList.set_TextMatrix(qty, 8, Format(Val(Amount), "########0.00"))
                        .MSHFlexList.set_TextMatrix(qty, 9, "")
                        .MSHFlexList.set_TextMatrix(qty, 10, 0)
                        .MSHFlexList.set_TextMatrix(qty, 11, "")
                        .MSHFlexList.set_TextMatrix(qty, 12, PR)
                        .txtCind.Text = ""
                        .MSHFlexList.FixedRows = 1
                        Form1001.Text8.Text = Val(Form1001.Text8.Text) + 1
                        Form1001.Text10.Text = Format((Val(Form1001.Text10.Text) + Amount), "########0.00")
                        Form1001.Text12.Text = Format(Val(Form1001.Text10.Text), "########0.00")
                    End If
                Next Index
            End If
            ' The entry grid is hidden once its rows have been copied.
            .MSHFlexGrid1.Visible = False
            If cnt > 0 Then
                Dim Msg, Btn As String
                Msg = "Total: " & cnt & " Products Have Zero Rate, Please Update Rate In Product Master."
                Btn = " & OK"
                ShowCustomeMsgBoxJK(Msg, Btn, "Zero Rate Found!.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)

            End If
            .MSHFlexList.Focus()
        End With
        QI = Nothing
        Amount = Nothing
        rs4 = Nothing
        PR = Nothing
        Index = Nothing
        fld = Nothing
        rows = Nothing
        qty = Nothing
        StrAry = Nothing
        Exit Sub
    Err_:
        Resume Next
    End Sub

    ''' <summary>
    ''' Keystroke handler for MSHFlexGrid1. Enter moves the highlight down one row in column 3,
    ''' Backspace trims one character from the column-3 cell, and any other key appends its
    ''' character there. Both edits re-total column 3 into Label13.
    ''' </summary>
    Public Sub SK_WritetoProductgrid(ByRef KeyAscii As Object, ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim C6, G11 As Double
        Dim I, NL, rows, Index As Integer
        Dim L As Object
        Dim col As Object
        With Form1001
            ' Select KeyAscii
            Select Case KeyAscii
                Case Keys.Enter
                    rows = .MSHFlexGrid1.Rows
                    Index = .MSHFlexGrid1.Row
                    col = .MSHFlexGrid1.Col
                    ' Leaves Row at Index+1, so the selection follows the highlight down.
                    If col = "3" Then
                        .MSHFlexGrid1.Row = Index
                        .MSHFlexGrid1.Col = col
                        .MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&H80000005)
                        .MSHFlexGrid1.Row = Index + 1
                        .MSHFlexGrid1.Col = col
                        .MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HC0FFFF)
                    End If

                Case Keys.Back '8
                    rows = .MSHFlexGrid1.Rows
                    Index = .MSHFlexGrid1.Row
                    col = .MSHFlexGrid1.Col
                    ' Edits are limited to column 3 of data rows; the header and the last row
                    ' cannot be changed.
                    If (Index < rows - 1) Then
                        If (Index > 0) Then
                            If col = "3" Then
                                ' Works on the trimmed text: "125" becomes "12", and an empty cell
                                ' is left untouched.
                                NL = .MSHFlexGrid1.get_TextMatrix(Index, col).Trim().Length
                                If NL > 0 Then
                                    L = NL - 1
                                    .MSHFlexGrid1.set_TextMatrix(Index, col, Left(Trim(.MSHFlexGrid1.get_TextMatrix(Index, col)), L))
                                    G11 = 0
                                    ' Non-numeric cells add 0 through Val, so partial input such
                                    ' as "1a" counts as 1.
                                    For I = 1 To rows - 1
                                        C6 = .MSHFlexGrid1.get_TextMatrix(I, 3)
                                        G11 = Val(G11) + Val(C6)
                                    Next I
                                    .Label13.Text = G11
                                End If
                            End If
                        End If
                    End If
                Case Else

                    rows = .MSHFlexGrid1.Rows
                    Index = .MSHFlexGrid1.Row
                    col = .MSHFlexGrid1.Col
                    If (Index < rows - 1) Then
                        If (Index > 0) Then
                            If col = "3" Then
                                ' KeyAscii is appended as a character without checking, so
                                ' non-digit keys also land in the cell.
                                .MSHFlexGrid1.set_TextMatrix(Index, col, (.MSHFlexGrid1.get_TextMatrix(Index, col) & Chr(KeyAscii)))
                                G11 = 0
                                For I = 1 To rows - 1
                                    C6 = .MSHFlexGrid1.get_TextMatrix(I, 3)
                                    G11 = Val(G11) + Val(C6)
                                Next I
                                .Label13.Text = G11
                            End If
                        End If
                    End If
            End Select
        End With
        C6 = Nothing
        I = Nothing
        G11 = Nothing
        L = Nothing
        NL = Nothing
        col = Nothing
        Index = Nothing
        rows = Nothing
    End Sub


End Module
